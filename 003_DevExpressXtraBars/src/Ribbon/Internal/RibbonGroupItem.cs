/*
 * Presents a ribbon page group as one drop-down large button whose popup shows the group's
 * content. RibbonGroupItem reads the group's text, image index, glyph and manager when it is
 * built. RibbonPageGroupItemLink supplies a RibbonGroupItemViewInfo for drawing, and it sends both
 * a click and ShowPopup to the group view info's ShowContentDropDown.
 */
using DevExpress.XtraBars.Ribbon;
using DevExpress.Utils;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon.Painters;
using DevExpress.LookAndFeel;
using DevExpress.Utils.Paint;
using DevExpress.XtraBars.Ribbon.ViewInfo;
using DevExpress.Data;
using System.Drawing.Drawing2D;

namespace DevExpress.XtraBars.Ribbon.Internal {
	public class RibbonGroupItem : BarLargeButtonItem {
		RibbonPageGroupViewInfo pageGroupInfo;
		public RibbonGroupItem(RibbonPageGroupViewInfo pageGroupInfo) {
			fIsPrivateItem = true;
			this.pageGroupInfo = pageGroupInfo;
			ButtonStyle = BarButtonStyle.DropDown;
			ActAsDropDown = true;
			// Caption, image index, glyph and manager are taken from the group only here in this
			// class, at construction time.
			Caption = PageGroup.Text;
			ImageIndex = PageGroup.ImageIndex;
			Glyph = PageGroup.Glyph;
			Manager = PageGroup.Manager;
		}
		public RibbonPageGroupViewInfo PageGroupInfo { get { return pageGroupInfo; } }
		public RibbonPageGroup PageGroup { get { return PageGroupInfo.PageGroup; } }
	}
	public class RibbonPageGroupItemLink : BarLargeButtonItemLink, IRibbonItemViewInfoProvider {
		protected RibbonPageGroupItemLink(BarItemLinkReadOnlyCollection ALinks, BarItem AItem, object ALinkedObject)
			: base(ALinks, AItem, ALinkedObject) {
		}
		DevExpress.XtraBars.Ribbon.ViewInfo.RibbonItemViewInfo IRibbonItemViewInfoProvider.CreateViewInfo(DevExpress.XtraBars.Ribbon.ViewInfo.BaseRibbonViewInfo viewInfo, IRibbonItem item) {
			return new RibbonGroupItemViewInfo(viewInfo, item);
		}
		/// <summary>
		/// A click on the link opens the group content popup through ShowPopup.
		/// </summary>
		protected override void OnLinkClick() {
			ShowPopup();
		}
		public override bool CanPressDropDownButton {
			get { return true; }
		}
		protected override bool AllowClearSelectionOnClick {
			get { return false; }
		}
		public override void ShowPopup() {
			// The cast requires the link's item to be a RibbonGroupItem; any other item type
			// throws InvalidCastException here.
			RibbonGroupItem item = (RibbonGroupItem)Item;
			item.PageGroupInfo.ShowContentDropDown();
		}
		
	}
}
