namespace DevExpress.XtraBars.InternalItems {
    using System.Drawing;
    using DevExpress.Utils;
    using System.Windows.Forms;
    using DevExpress.XtraEditors.Repository;
    using DevExpress.XtraBars.Ribbon;
    using DevExpress.XtraBars.Ribbon.Gallery;

    /// <summary>
    /// Link for the system menu of a child window.
    /// </summary>
    public class BarSystemMenuItemLink : BarSubItemLink {
        /// <summary>
        /// Initializes a new instance of the BarSystemMenuItemLink class.
        /// </summary>
        /// <param name="ALinks">An Item link collection where the link belongs to.</param>
        /// <param name="AItem">An item used for link creation.</param>
        /// <param name="ALinkedObject">An object that is used as a menu which displays the linked Item.</param>
        internal BarSystemMenuItemLink(BarItemLinkReadOnlyCollection ALinks, BarItem AItem, object ALinkedObject) : base(ALinks, AItem, ALinkedObject) {
            // Lets this submenu open even when it holds no links.
            allowOpenEmpty = true;
        }
        /// <summary>
        /// Always returns an empty rectangle, whatever source rectangle is passed.
        /// </summary>
        protected override System.Drawing.Rectangle CalcLinkOwnerRect(System.Drawing.Rectangle sourceRect) { return Rectangle.Empty; }
    }
    /// <summary>
    /// Represents a link to the BarMdiButtonItem item.
    /// This class is intended for internal use by DevExpress XtraBars assembly. Do not use it in application code.
    /// </summary>
    public class BarMdiButtonItemLink : BarLargeButtonItemLink {
        /// <summary>
        /// Initializes a new instance of the BarMdiButtonItemLink class.
        /// </summary>
        /// <param name="ALinks">An Item link collection where the link belongs to.</param>
        /// <param name="AItem">An item used for link creation.</param>
        /// <param name="ALinkedObject">An object that is used as a menu which displays the linked Item.</param>
        internal BarMdiButtonItemLink(BarItemLinkReadOnlyCollection ALinks, BarItem AItem, object ALinkedObject)
            : base(ALinks, AItem, ALinkedObject) {
        }
        /// <summary>
        /// Gets the item which is linked with the current link.
        /// </summary>
        public BarMdiButtonItem Item { get { return base.Item as BarMdiButtonItem; } }
        /// <summary>
        /// The linked item must be a BarMdiButtonItem; otherwise Item is null and this throws. Only
        /// the Minimize button counts as first. It alone starts a group and aligns right, and every
        /// other system button aligns left.
        /// </summary>
        private bool IsFirstSystemButton { get { return Item.ItemType == BarMdiButtonItem.SystemItemType.Minimize; } }
        /// <summary>
        /// Gets a value indicating whether the group separator should be visualized before the link.
        /// </summary>
        protected internal override bool IsStartGroup { get { return IsFirstSystemButton; } }
        /// <summary>
        /// Gets the visual alignment for the current item.
        /// </summary>
        public override BarItemLinkAlignment Alignment { get { return IsFirstSystemButton ? BarItemLinkAlignment.Right : BarItemLinkAlignment.Left; } }
    }
}
