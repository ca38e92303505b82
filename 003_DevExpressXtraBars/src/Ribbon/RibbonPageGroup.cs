/*
 * Defines the ribbon page and page group components, the link collection that holds a group's
 * items, and the event data for the ribbon customization menu. A group points to one page through
 * SetPage, and a page to one ribbon through SetRibbon; Ribbon on a group is resolved through that
 * chain. Property setters ignore unchanged values and then report upward: group changes go to
 * Ribbon.OnGroupChanged, and page changes go to Ribbon.OnPageChanged or OnPageVisibleChanged.
 * Neither reports while it is being disposed. Disposing a group clears its links and takes it off
 * its page; disposing a page destroys its groups and removes the page from its ribbon.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;
using System.Collections.Generic;
using DevExpress.XtraBars.Ribbon.ViewInfo;
using DevExpress.XtraBars.Ribbon.Internal;
namespace DevExpress.XtraBars.Ribbon {
	/// <summary>
	/// Item links of one page group; each collection change is passed on to the group's
	/// OnLinksChanged, which notifies the ribbon.
	/// </summary>
	[System.ComponentModel.Design.Serialization.DesignerSerializer(
		"DevExpress.XtraBars.Design.Serialization.RibbonItemLinksSerializer, DevExpress.XtraBars.v6.3.Design",
		"System.ComponentModel.Design.Serialization.CodeDomSerializer, System.Design")]
	public class RibbonPageGroupItemLinkCollection : BaseRibbonItemLinkCollection{
		RibbonPageGroup pageGroup;
		public RibbonPageGroupItemLinkCollection(RibbonPageGroup pageGroup) {
			this.pageGroup = pageGroup;
		}
		protected override object Owner { get { return this; } }
		public RibbonPageGroup PageGroup { get { return pageGroup; } }
		/// <summary>
		/// Resolved through the group's page on every call, so it is null while the group is not on
		/// a page that belongs to a ribbon.
		/// </summary>
		protected override RibbonControl Ribbon { get { return PageGroup.Ribbon; } }
		protected override void OnCollectionChanged(CollectionChangeEventArgs e) {
			base.OnCollectionChanged (e);
			PageGroup.OnLinksChanged(e);
		}
	}
	/// <summary>
	/// A group of item links on a ribbon page; appearance and behavior changes are pushed to the
	/// owning ribbon through OnChanged.
	/// </summary>
	[
	ToolboxItem(false),
	Designer("DevExpress.XtraBars.Ribbon.Design.RibbonPageGroupDesigner, DevExpress.XtraBars.v6.3.Design", typeof(IDesigner)),
	DesignTimeVisible(false)]
	public class RibbonPageGroup : Component {
		Image glyph;
		int imageIndex;
		RibbonPageGroupItemLinkCollection itemLinks;
		RibbonPage page;
		string text;
		bool visible;
		DevExpress.Utils.SuperToolTip superTip;
		/// <summary>
		/// Shared placeholder group, created lazily by NullGroup; it has no page.
		/// </summary>
		static RibbonPageGroup nullGroup = null;
		public RibbonPageGroup(string text) : this() {
			this.text = text;
		}
		/// <summary>
		/// Key for the CaptionButtonClick handlers in the component's Events list.
		/// </summary>
		private static readonly object captionButtonClick = new object();
		bool showCaptionButton = true;
		/// <summary>
		/// Set on the first Dispose call; it blocks re-entry and silences OnChanged while the links
		/// are cleared.
		/// </summary>
		bool destroying = false;
		bool allowMinimize = true;
		bool allowTextClipping = true;
		string name = string.Empty;
		public RibbonPageGroup() {
			this.imageIndex = -1;
			this.visible = true;
			this.text = string.Empty;
			this.itemLinks = new RibbonPageGroupItemLinkCollection(this);
		}
		/// <summary>
		/// The clone gets the display settings and the caption button handlers, plus new links to
		/// the same items with the same BeginGroup flags. It has no page, and Visible,
		/// AllowMinimize and Name keep their defaults.
		/// </summary>
		internal RibbonPageGroup Clone() {
			RibbonPageGroup clone = new RibbonPageGroup();
			clone.text = Text;
			clone.imageIndex = ImageIndex;
			clone.glyph = Glyph;
			// The same SuperToolTip instance is shared by both groups.
			clone.superTip = this.superTip;
			clone.allowTextClipping = AllowTextClipping;
			clone.showCaptionButton = ShowCaptionButton;
			// Copies the combined delegate, so every handler on the source also fires on the
			// clone; handlers added later to either group are not shared.
			clone.Events.AddHandler(captionButtonClick, this.Events[captionButtonClick]);
			foreach(BarItemLink link in ItemLinks)
				clone.ItemLinks.Add(link.Item, link.BeginGroup);
			return clone;
		}
		protected override void Dispose(bool disposing) {
			// A second call returns at once, so clearing the links and leaving the page happen at
			// most once.
			if(destroying) return;
			destroying = true;
			if(disposing) {
				// The links are cleared while destroying is set, so the OnChanged calls that their
				// removal triggers return without notifying the ribbon.
				DestroyLinks();
				// Runs the group collection's remove handling; it does nothing when that
				// collection has already dropped the group, as in
				// RibbonPageGroupCollection.Destroy.
				if(Page != null) Page.Groups.Remove(this);
			}
			base.Dispose(disposing);			
		}
		private void DestroyLinks() {
			ItemLinks.Clear();
		}
		/// <summary>
		/// Follows the designer ShouldSerialize convention: the tooltip is written only when it is
		/// set and not empty.
		/// </summary>
		private bool ShouldSerializeSuperTip() {
			return SuperTip != null && !SuperTip.IsEmpty;
		}
		[DefaultValue(true), Category("Behavior"), Description("Gets or sets whether the page group can be collapsed.")]
		public bool AllowMinimize {
			get { return allowMinimize; }
			set {
				if(AllowMinimize == value) return;
				allowMinimize = value;
				OnChanged();
			}
		}
		[DefaultValue(true), Category("Behavior"), Description("")]
		public bool AllowTextClipping {
			get { return allowTextClipping; }
			set {
				if(AllowTextClipping == value) return;
				allowTextClipping = value;
				OnChanged();
			}
		}
		[Description("Gets or sets a SuperToolTip associated with the ribbon page group."),
		Editor("DevExpress.XtraEditors.Design.ToolTipContainerUITypeEditor, DevExpress.XtraEditors.v6.3.Design", typeof(UITypeEditor))]
		public DevExpress.Utils.SuperToolTip SuperTip {
			get { return superTip; } set { superTip = value; }
		}
		/// <summary>
		/// Null unless the group sits on a page that has a ribbon.
		/// </summary>
		protected internal RibbonBarManager Manager {
			get {
				return (Page != null && Page.Ribbon != null) ? Page.Ribbon.Manager : null;
			}
		}
		 [Category("Appearance"), Description("Gets or sets the index of the image within the image collection that is displayed within the group when it's in a collapsed state."),
		DefaultValue(-1), 
		Editor(typeof(DevExpress.Utils.Design.ImageIndexesEditor), typeof(UITypeEditor)), ImageList("Images")]
		public int ImageIndex {
			get { return imageIndex; }
			set {
				// Any negative value becomes -1; for example, setting -5 stores -1, and if the
				// index was already -1 no change is reported.
				if(value < 0) value = -1;
				if(value == ImageIndex) return;
				imageIndex = value;
				OnChanged();
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object Images {
			// Returns the image source of the manager that owns the page's ribbon, so ImageIndex
			// indexes into it; null while the group is detached.
			get { return Manager != null ? Manager.Images : null; }
		}
		[Description("Gets or sets the image that is displayed within the group when it's collapsed."), Category("Appearance"), DefaultValue(null)]
		public Image Glyph {
			get { return glyph; }
			set {
				if(Glyph == value) return;
				glyph = value;
				OnChanged();
			}
		}
		[DefaultValue(true), Category("Behavior"), Description("Gets or sets whether the group is visible.")]
		public bool Visible {
			get { return visible; }
			set { 
				if(Visible == value) return;
				visible = value; 
				OnChanged();				
			}
		}
		[DefaultValue(""), Browsable(false)]
		public virtual string Name {
			get {
				// When sited, the site's name wins and is cached into the field on each read. The
				// setter writes both, turning null into an empty string.
				if(Site != null) name = Site.Name;
				return name;
			}
			set {
				if(value == null) value = string.Empty;
				name = value;
				if(Site != null) Site.Name = name;
			}
		}
		[Description("Gets or sets whether the caption button is visible."), Category("Appearance"), DefaultValue(true)]
		public bool ShowCaptionButton {
			get { return showCaptionButton; }
			set {
				if(ShowCaptionButton == value) return;
				showCaptionButton = value;
				OnChanged();
			}
		}		
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public RibbonControl Ribbon { get { return Page != null ? Page.Ribbon : null; } }
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RibbonPageGroupItemLinkCollection ItemLinks { get { return itemLinks; } }
		[DefaultValue(""), Category("Appearance"), Description("Gets or sets the text displayed within the group."),Localizable(true)]
		public string Text {
			get { return text; }
			set {
				// Null becomes an empty string before the comparison, so setting null on empty
				// text reports nothing.
				if(value == null) value = string.Empty;
				if(Text == value) return;
				text = value;
				OnChanged();				
			}
		}
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public RibbonPage Page { get { return page; } }
		/// <summary>
		/// Set by RibbonPageGroupCollection.OnInsertComplete when the group is inserted into a
		/// page's groups.
		/// </summary>
		protected internal void SetPage(RibbonPage page) {
			this.page = page;
		}
		[Description("Occurs when the group's caption button is clicked.")]
		public event RibbonPageGroupEventHandler CaptionButtonClick {
			add { this.Events.AddHandler(captionButtonClick, value); }
			remove { this.Events.RemoveHandler(captionButtonClick, value); }
		}
		protected internal void RaiseCaptionButtonClick(RibbonPageGroupEventArgs e) {
			// Looks up the combined delegate by its key; when no handler is subscribed, nothing is
			// called.
			RibbonPageGroupEventHandler ribbonPageGroupEvent = (RibbonPageGroupEventHandler)Events[captionButtonClick];
			if(ribbonPageGroupEvent != null) ribbonPageGroupEvent(this, e);
		}
		protected virtual void OnChanged() {
			// No notice is sent during disposal, or while no ribbon can be reached through the
			// page.
			if(destroying) return;
			if(this.Ribbon != null) this.Ribbon.OnGroupChanged(this);
		}
		/// <summary>
		/// Created on first access and returned again on every later access.
		/// </summary>
		static internal RibbonPageGroup NullGroup {
			get {
				if(nullGroup == null)
					nullGroup = new RibbonPageGroup();
				return nullGroup;
			}
		}
		/// <summary>
		/// Any change in the link collection is treated as a general group change.
		/// </summary>
		protected internal virtual void OnLinksChanged(CollectionChangeEventArgs e) {
			OnChanged();
		}
	}
	/// <summary>
	/// A ribbon page that holds ordered groups. Text and group changes raise Ribbon.OnPageChanged,
	/// and Visible changes raise OnPageVisibleChanged.
	/// </summary>
	[
	ToolboxItem(false),
	DesignTimeVisible(false),
	Designer("DevExpress.XtraBars.Ribbon.Design.RibbonPageDesigner, DevExpress.XtraBars.v6.3.Design", typeof(IDesigner))]
	public class RibbonPage : Component {
		string text;
		RibbonControl ribbon;
		RibbonPageGroupCollection groups;
		bool visible;
		bool destroying = false;
		string name = string.Empty;
		/// <summary>
		/// Unlike the group, the page keeps the given text as is, including null; its Text setter
		/// does the same.
		/// </summary>
		public RibbonPage(string text) : base ()  {
			this.visible = true;
			this.groups = new RibbonPageGroupCollection(this);
			this.text = text;
		}
		public RibbonPage() : this(string.Empty) {
		}
		protected override void Dispose(bool disposing) {
			// Groups are destroyed first, which disposes each group without a separate removal
			// notice. Then the page leaves the ribbon's page list, which raises OnPageRemoved.
			if(destroying) return;
			destroying = true;
			if(disposing) {
				DestroyGroups();
				if(this.Ribbon != null) this.Ribbon.Pages.Remove(this);
			}
			base.Dispose(disposing);			
		}
		protected virtual void DestroyGroups() {
			Groups.Destroy();
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public RibbonControl Ribbon { get { return ribbon; } }
		/// <summary>
		/// Called from RibbonPageCollection.OnInsertComplete before the ribbon is told about the
		/// new page.
		/// </summary>
		protected internal void SetRibbon(RibbonControl ribbon) {
			this.ribbon = ribbon;
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RibbonPageGroupCollection Groups { get { return groups; } }
		[Category("Behavior"), Description("Gets or sets whether the page is visible. "), DefaultValue(true)]
		public bool Visible { 
			get { return visible; } 
			set { 
				if(Visible == value) return;
				visible = value; 
				OnPageVisibleChanged();
			}
		}
		[DefaultValue(""), Localizable(true), Description("Gets or sets the text displayed within the page's header."), Category("Appearance")]
		public string Text {
			get { return text; } 
			set {
				if(text == value) return;
				text = value;
				OnPageChanged();
			}
		}
		protected virtual void OnPageVisibleChanged() {
			// Both notices stay silent during disposal and while the page has no ribbon.
			if(destroying) return;
			if(this.Ribbon != null) this.Ribbon.OnPageVisibleChanged(this);
		}
		protected virtual void OnPageChanged() {
			if(destroying) return;
			if(this.Ribbon != null) this.Ribbon.OnPageChanged(this);
		}
		/// <summary>
		/// Called by RibbonPageGroupCollection when groups are added, removed or cleared.
		/// </summary>
		protected internal virtual void OnGroupCollectionChanged(CollectionChangeEventArgs e) {
			OnPageChanged();
		}
		[Browsable(false), DefaultValue("")]
		public virtual string Name {
			get {
				if(Site != null) name = Site.Name;
				return name;
			}
			set {
				if(value == null) value = string.Empty;
				name = value;
				if(Site != null) Site.Name = name;
			}
		}
	}
	 /// <summary>
	 /// Event data for showing the ribbon customization menu. ShowCustomizationMenu starts as true
	 /// and can be set to false.
	 /// </summary>
	 public class RibbonCustomizationMenuEventArgs : System.EventArgs {
		bool showCustomizationMenu = true;
		DevExpress.XtraBars.Ribbon.ViewInfo.RibbonHitInfo hitInfo = null;
		RibbonControl ribbon;
		public RibbonCustomizationMenuEventArgs(DevExpress.XtraBars.Ribbon.ViewInfo.RibbonHitInfo hitInfo, RibbonControl ribbon) {
			this.ribbon = ribbon; 
			this.hitInfo = hitInfo;
		}
		public RibbonCustomizationMenuEventArgs() { }
		public bool ShowCustomizationMenu { get { return showCustomizationMenu; } set { showCustomizationMenu = value; } }
		public DevExpress.XtraBars.Ribbon.ViewInfo.RibbonHitInfo HitInfo { get { return hitInfo; } set { hitInfo = value; } }
		public RibbonControl Ribbon { get { return ribbon; } }
		/// <summary>
		/// Reads through Ribbon, so it needs the ribbon given to the two-argument constructor; the
		/// parameterless constructor leaves Ribbon null.
		/// </summary>
		public DevExpress.XtraBars.Ribbon.Internal.RibbonCustomizationPopupMenu CustomizationMenu { get { return Ribbon.CustomizationPopupMenu; } }
	}
}
