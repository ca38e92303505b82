/*
 * Defines the drop-down button item used by the ribbon's quick toolbar, and its link. The item
 * keeps the RibbonControl it was created with and exposes that ribbon's view info. The link
 * supplies a RibbonQuickToolbarDropItemViewInfo, so the ribbon lays it out and draws it with that
 * view info class.
 */
using DevExpress.XtraBars.Ribbon;
using DevExpress.Utils;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon.Painters;
using DevExpress.LookAndFeel;
using DevExpress.Utils.Paint;
using DevExpress.XtraBars.Ribbon.ViewInfo;
using DevExpress.Data;

namespace DevExpress.XtraBars.Ribbon.Internal {
	public class RibbonQuickToolbarBarItem : BarButtonItem {
		RibbonControl ribbon;
		public RibbonQuickToolbarBarItem(RibbonControl ribbon, BarManager manager) : base(manager, true) {
			this.ribbon = ribbon;
			ActAsDropDown = true;
		}
		/// <summary>
		/// Overrides the inherited Ribbon with the control given to the constructor, so ViewInfo
		/// always reads from that ribbon.
		/// </summary>
		protected internal override RibbonControl Ribbon { get { return ribbon; } }
		public DevExpress.XtraBars.Ribbon.ViewInfo.BaseRibbonViewInfo ViewInfo { get { return Ribbon.ViewInfo; }}
		/// <summary>
		/// Answers false for every link, so this item never allows its sub-menu to close on a
		/// click.
		/// </summary>
		protected internal override bool CanCloseSubOnClick(BarItemLink link) {
			return false;
		}
	}
	public class RibbonQuickToolbarBarItemLink : BarButtonItemLink, IRibbonItemViewInfoProvider {
		protected RibbonQuickToolbarBarItemLink(BarItemLinkReadOnlyCollection ALinks, BarItem AItem, object ALinkedObject)
			: base(ALinks, AItem, ALinkedObject) {
		}
		DevExpress.XtraBars.Ribbon.ViewInfo.RibbonItemViewInfo IRibbonItemViewInfoProvider.CreateViewInfo(DevExpress.XtraBars.Ribbon.ViewInfo.BaseRibbonViewInfo viewInfo, IRibbonItem item) {
			return new RibbonQuickToolbarDropItemViewInfo(viewInfo, item);
		}
		
	}
}
