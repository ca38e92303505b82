/*
 * Models ribbon gallery content and hosts it in a drop-down bar control. Items sit in groups
 * through GalleryItemCollection, and groups sit in a GalleryItemGroupCollection; each insert sets
 * a back reference, so an item finds its gallery by walking item → group → collection → gallery.
 * Edits to captions, visibility, image indexes and membership go back up that chain and call
 * RefreshGallery or UpdateGallery on the owning gallery. InDropDownGallery returns early from both
 * while it is loading or its updates are locked. It takes its settings from an InRibbonGallery,
 * either sharing or cloning the groups, and owns a vertical scroll bar that it moves into
 * whichever bar control hosts it.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraBars.Localization;
using DevExpress.Utils.Drawing;
using System.Drawing;
using DevExpress.XtraEditors;
using System.ComponentModel;
using DevExpress.Utils.Design;
using DevExpress.Skins;
using System.Windows.Forms.Design;
using DevExpress.Accessibility;
using DevExpress.XtraBars.Controls;
using DevExpress.XtraBars.Ribbon.ViewInfo;
using DevExpress.XtraBars.Ribbon.Drawing;
namespace DevExpress.XtraBars.Ribbon.Gallery {
	/// <summary>
	/// Gallery drawn inside a GalleryDropDownBarControl: it has no window of its own, so scrolling,
	/// invalidation and the scroll bar all go through the host set in BarControl.
	/// </summary>
	[ ToolboxItem(false) ]
	public class InDropDownGallery : DevExpress.XtraBars.Ribbon.Gallery.BaseGallery, DevExpress.Utils.IImageCollectionHelper {
		/// <summary>
		/// Created lazily on first access of ViewInfo.
		/// </summary>
		InDropDownGalleryViewInfo viewInfo;
		/// <summary>
		/// Set only by the constructor that takes a drop-down; while null, Ribbon, GetController
		/// and OwnerControl all return null.
		/// </summary>
		GalleryDropDown galleryDropDown;
		GalleryDropDownBarControl barControl;
		GallerySizeMode sizeMode;
		/// <summary>
		/// Created in the constructor, owned by this gallery and disposed in Dispose; it is added
		/// as a child control of the current BarControl.
		/// </summary>
		DevExpress.XtraEditors.VScrollBar scrollBar;
		bool allowFilter;
		bool sizerBelow;
		/// <summary>
		/// Non-null from ShowFilterMenu until CloseMenu; MenuOpened reports only this reference,
		/// not the popup's own Opened state.
		/// </summary>
		ImageGalleryFilterMenu menu;
		string filterCaption;
		/// <summary>
		/// The chained parameterless constructor sets every default first, including
		/// galleryDropDown = null, and this body then stores the real drop-down.
		/// </summary>
		public InDropDownGallery(GalleryDropDown galleryDropDown) : this() {
			this.galleryDropDown = galleryDropDown;
		}
		int minimumWidth = 0;
		/// <summary>
		/// Kept within 0..ViewInfo.MaxScrollYPosition by the ScrollYPosition setter.
		/// </summary>
		int scrollYPosition = 0;
		/// <summary>
		/// Filtering is on and the sizer sits below by default; the scroll bar is subscribed here
		/// and unsubscribed in Dispose.
		/// </summary>
		public InDropDownGallery() {
			this.filterCaption = string.Empty;
			this.sizeMode = GallerySizeMode.Default;
			this.allowFilter = true;
			this.sizerBelow = true;
			this.menu = null;
			this.galleryDropDown = null;
			this.barControl = null;
			this.scrollBar = new DevExpress.XtraEditors.VScrollBar();
			this.ScrollBar.Scroll += new ScrollEventHandler(OnScroll);
		}
		protected override void Dispose(bool disposing) {
			if(disposing) {
				// A new delegate for the same target and method compares equal, so this removes
				// the handler added in the constructor.
				this.ScrollBar.Scroll -= new ScrollEventHandler(OnScroll);
				this.scrollBar.Dispose();
			}
			base.Dispose(disposing);
		}
		protected internal virtual InDropDownGalleryViewInfo ViewInfo {
			get {
				// The as-cast gives null if an override of CreateViewInfo returns a different view
				// info type.
				if(viewInfo == null) viewInfo = CreateViewInfo() as InDropDownGalleryViewInfo;
				return viewInfo;
			}
		}
		public override void MakeVisible(GalleryItem item) {
			this.ViewInfo.MakeVisible(item);
		}
		/// <summary>
		/// Resets the view info and recalculates it at its current bounds. Calls made during
		/// loading or a locked update are dropped, which lets BeginUpdate/EndUpdate batch many
		/// property changes.
		/// </summary>
		public override void RefreshGallery() {
			if(IsLockUpdate || IsLoading) return;
			this.ViewInfo.Reset();
			this.ViewInfo.CalcViewInfo(this.ViewInfo.Bounds);
		}
		/// <summary>
		/// Like RefreshGallery, but only marks the view info dirty before recalculating; used for
		/// layout-level settings such as SizeMode and AllowFilter.
		/// </summary>
		protected internal override void UpdateGallery() {
			if(IsLockUpdate || IsLoading) return;
			this.ViewInfo.SetDirty();
			this.ViewInfo.CalcViewInfo(this.ViewInfo.Bounds);
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int ScrollYPosition { 
			get { return scrollYPosition; }
			set {
				value = Math.Max(0, value);
				value = Math.Min(this.ViewInfo.MaxScrollYPosition, value);
				if(scrollYPosition == value) return;
				scrollYPosition = value;
				OnScrollYPositionChanged();
			}
		}
		/// <summary>
		/// IsReady is cleared so that CheckViewInfo recalculates for the new offset before the area
		/// is repainted.
		/// </summary>
		protected virtual void OnScrollYPositionChanged() {
			this.ViewInfo.IsReady = false;
			this.ViewInfo.CheckViewInfo();
			Invalidate();
		}
		protected internal override RibbonControl Ribbon {
			get { return this.GalleryDropDown != null ? this.GalleryDropDown.Ribbon : null; }
		}
		internal int MinimumWidth {
			get { return minimumWidth; }
			set { minimumWidth = value; }
		}
		/// <summary>
		/// Repaints only the gallery's bounds inside the host; does nothing while no bar control is
		/// attached.
		/// </summary>
		public override void Invalidate() {
			if(BarControl != null)
				BarControl.Invalidate(this.ViewInfo.Bounds);
		}
		protected override bool DefaultShowGroupCaption { get { return true; } }
		/// <summary>
		/// Null if the base painter is not an InDropDownGalleryPainter.
		/// </summary>
		protected internal InDropDownGalleryPainter Painter { get { return base.Painter as InDropDownGalleryPainter; } }
		protected internal override BaseGalleryViewInfo CreateViewInfo() { return new InDropDownGalleryViewInfo(this); }
		protected override GalleryControlPainter CreatePainter() { return new InDropDownGalleryPainter(); }
		[Description("Provides access to the Vertical Scroll Bar used to scroll the contents of the InDropDownGallery.")]
		public DevExpress.XtraEditors.VScrollBar ScrollBar { get { return scrollBar; } }
		/// <summary>
		/// Copies appearance, image sizes, layout distances, paddings, row/column counts and image
		/// lists from the in-ribbon gallery; groups are handled separately by AssignGroups or
		/// CopyGroups.
		/// </summary>
		protected virtual void AssignParams(InRibbonGallery gallery) {
			Appearance.Assign(gallery.Appearance);
			DrawImageBackground = gallery.DrawImageBackground;
			ImageSize = gallery.ImageSize;
			HoverImageSize = gallery.HoverImageSize;
			AllowHoverImages = gallery.AllowHoverImages;
			ShowGroupCaption = gallery.ShowGroupCaption;
			ShowItemText = gallery.ShowItemText;
			FixedImageSize = gallery.FixedImageSize;
			FixedHoverImageSize = gallery.FixedHoverImageSize;
			RowCount = gallery.RowCount;
			ColumnCount = gallery.ColumnCount;
			DistanceBetweenItems = gallery.DistanceBetweenItems;
			DistanceItemImageToText = gallery.DistanceItemImageToText;
			DistanceItemCaptionToDescription = gallery.DistanceItemCaptionToDescription;
			ItemImageLocation = gallery.ItemImageLocation;
			ItemImagePadding = gallery.ItemImagePadding;
			ItemTextPadding = gallery.ItemTextPadding;
			Images = gallery.Images;
			HoverImages = gallery.HoverImages;
		}
		/// <summary>
		/// Adds the source's own group instances, so both galleries refer to the same group and
		/// item objects, and edits to one show in the other.
		/// </summary>
		protected virtual void AssignGroups(InRibbonGallery gallery) {
			Groups.Clear();
			for(int i = 0; i < gallery.Groups.Count; i ++)
				Groups.Add(gallery.Groups[i]);
		}
		/// <summary>
		/// Clones each group with the copy constructor, which also clones its items, so later edits
		/// to the source do not reach this gallery.
		/// </summary>
		protected virtual void CopyGroups(InRibbonGallery gallery) {
			Groups.Clear();
			for(int i = 0; i < gallery.Groups.Count; i ++)
				Groups.Add(new GalleryItemGroup(gallery.Groups[i]));
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public GalleryDropDown GalleryDropDown { get { return galleryDropDown; } }
		/// <summary>
		/// Moving the gallery to another host takes the scroll bar out of the old host's controls.
		/// If no controller is reachable through the ribbon, the new host is stored but the scroll
		/// bar is neither styled nor added to it.
		/// </summary>
		protected internal GalleryDropDownBarControl BarControl {
			get { return barControl; }
			set {
				if(BarControl != null) BarControl.Controls.Remove(ScrollBar);
				barControl = value;
				if(BarControl != null) {
					if(GetController() == null) return;
					ScrollBar.LookAndFeel.ParentLookAndFeel = GetController().LookAndFeel;
					BarControl.Controls.Add(ScrollBar);
				}
			}
		}
		/// <summary>
		/// Shares the source's groups; the finally block ensures EndUpdate runs even if a copy step
		/// throws.
		/// </summary>
		public void AssignFrom(InRibbonGallery gallery) {
			BeginUpdate();
			try {
				AssignParams(gallery);
				AssignGroups(gallery);
			}
			finally {
				EndUpdate();
			}
		}
		/// <summary>
		/// Same as AssignFrom but gives this gallery its own cloned groups and items.
		/// </summary>
		public void CreateFrom(InRibbonGallery gallery) {
			BeginUpdate();
			try {
				AssignParams(gallery);
				CopyGroups(gallery);
			}
			finally {
				EndUpdate();
			}
		}
		[Description("Gets or sets how the Dropdown control that owns the current gallery can be resized."), DefaultValue(GallerySizeMode.Default)]
		public GallerySizeMode SizeMode { 
			get { return sizeMode; }
			set {
				if(SizeMode == value) return;
				sizeMode = value;
				UpdateGallery();
			}
		}
		#region FilterMenu
		[DefaultValue(true), Description("Gets or sets whether the group filtering feature is enabled.")]
		public virtual bool AllowFilter { 
			get { return allowFilter; } 
			set { 
				if(allowFilter == value) return;
				allowFilter = value;
				UpdateGallery();
			}
		}
		[DefaultValue(""), Category("Appearance"), Description("Gets or sets the text displayed within the Group Filter panel.")]
		public string FilterCaption { 
			get { return filterCaption; } 
			set { 
				if(filterCaption == value) return;
				filterCaption = value;
				RefreshGallery();
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		private ImageGalleryFilterMenu FilterMenu { get { return menu; } }
		/// <summary>
		/// Needs a host to convert to screen coordinates. The popup opens at the lower-left corner
		/// of the filter area. If it did not actually open, CloseMenu runs at once so that
		/// MenuOpened does not report a menu that is not shown.
		/// </summary>
		protected internal virtual void ShowFilterMenu() {
			if(BarControl == null) return;
			menu = new ImageGalleryFilterMenu(this);
			menu.CloseUp += new EventHandler(OnMenuCloseUp);
			FilterMenu.ShowPopup(BarControl.PointToScreen(new Point(this.ViewInfo.FilterAreaBounds.X, this.ViewInfo.FilterAreaBounds.Bottom)));
			if(menu != null && !menu.Opened) {
				CloseMenu();
			}
			Invalidate();
		}
		/// <summary>
		/// Disposes the menu once the user closes it.
		/// </summary>
		void OnMenuCloseUp(object sender, EventArgs e) {
			CloseMenu();
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool MenuOpened {
			get { return menu != null; }
		}
		/// <summary>
		/// Disposes and clears the menu, then repaints so the filter area loses its pressed look.
		/// </summary>
		protected internal virtual void CloseMenu() {
			if(!MenuOpened) return;
			if(menu != null) menu.Dispose();
			menu = null;
			Invalidate();
		}
		#endregion
		protected internal virtual bool SizerBelow {
			get { return sizerBelow; }
			set { sizerBelow = value; }
		}
		/// <summary>
		/// Null when there is no drop-down or no ribbon; BarControl then skips attaching the scroll
		/// bar.
		/// </summary>
		protected internal override BarAndDockingController GetController() {
			if(Ribbon == null) return null;
			return this.Ribbon.GetController();
		}
		/// <summary>
		/// Goes through the ScrollYPosition setter so the clamp applies, then calls Refresh, which
		/// paints at once rather than waiting for the next paint message while the thumb is
		/// dragged.
		/// </summary>
		protected virtual void OnScroll(object sender, ScrollEventArgs e) {
			ScrollYPosition = e.NewValue;
			if(BarControl == null) return;
			BarControl.Invalidate(this.ViewInfo.Bounds);
			BarControl.Refresh();
		}
		#region IImageCollectionHelper Members
		/// <summary>
		/// Returns the first RibbonControl among the drop-down container's components, or null when
		/// there is no drop-down or no ribbon.
		/// </summary>
		Control DevExpress.Utils.IImageCollectionHelper.OwnerControl {
			get {
				if(this.GalleryDropDown == null) return null;
				for(int i = 0; i < this.GalleryDropDown.Container.Components.Count; i ++)
					if(this.GalleryDropDown.Container.Components[i] is RibbonControl)
						return this.GalleryDropDown.Container.Components[i] as RibbonControl;
				return null;
			}
		}
		#endregion
	}
}

namespace DevExpress.XtraBars.Ribbon {
	#region GalleryItem
	/// <summary>
	/// One gallery entry. Its owning group is set by GalleryItemCollection on insert, and its
	/// gallery is reached through that group, so an item outside any group triggers no refreshes.
	/// </summary>
	[TypeConverter(typeof(DevExpress.Utils.Design.UniversalTypeConverterEx)) ]
	public class GalleryItem {
		GalleryItemGroup group;
		Image image, hoverImage;
		/// <summary>
		/// -1 means no image from the gallery's image lists.
		/// </summary>
		int imageIndex, hoverImageIndex;
		string caption, description;
		bool itemChecked;
		object tag;
		string hint;
		/// <summary>
		/// Copies the display fields, hint and Tag; the new item starts unchecked and with no
		/// group. Tag is the same object reference.
		/// </summary>
		public GalleryItem(GalleryItem source) : 
			this(source.Image, source.HoverImage, source.Caption, source.Description, source.ImageIndex, source.HoverImageIndex, source.tag, source.Hint) {
		}
		/// <summary>
		/// The indexes pass through their setters. A new item has no gallery yet, so only the lower
		/// clamp applies: values below -1 become -1, and larger values are not checked against any
		/// image list.
		/// </summary>
		public GalleryItem(Image image, Image hoverImage, string caption, string description, int imageIndex, int hoverImageIndex, object tag, string hint) : this(image, caption, description) {
			this.hint = hint;
			this.tag = tag;
			this.hoverImage = hoverImage;
			this.ImageIndex = imageIndex;
			this.HoverImageIndex = hoverImageIndex;
		}
		/// <summary>
		/// Chains to the default constructor first so that the hint, indexes and flags have their
		/// defaults.
		/// </summary>
		public GalleryItem(Image image, string caption, string description) : this() {
			this.image = image;
			this.caption = caption;
			this.description = description;
		}
		public GalleryItem() {
			this.image = null;
			this.hint = this.caption = string.Empty;
			this.description = string.Empty;
			this.hoverImage = null;
			this.group = null;
			this.itemChecked = false;
			this.imageIndex = -1;
			this.hoverImageIndex = -1;
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public GalleryItemGroup GalleryGroup { get { return group; } }
		/// <summary>
		/// Called by GalleryItemCollection when the item is inserted.
		/// </summary>
		internal void SetGroup(GalleryItemGroup group) {
			this.group = group;
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DevExpress.XtraBars.Ribbon.Gallery.BaseGallery Gallery {
			get {
				if(this.GalleryGroup == null) return null;
				return this.GalleryGroup.Gallery;
			}
		}
		public void MakeVisible() {
			if(this.Gallery != null)
				this.Gallery.MakeVisible(this);
		}
		protected internal virtual void RefreshGallery() {
			if(this.Gallery != null)
				this.Gallery.RefreshGallery();
		}
		protected internal virtual void UpdateGallery() {
			if(this.Gallery != null)
				this.Gallery.UpdateGallery();
		}
		[DefaultValue(null), Category("Appearance"), Description("Gets or sets the item's image. ")]
		public Image Image { 
			get { return image; } 
			set { 
				if(image == value) return;
				image = value;
				if(this.Gallery != null && this.Gallery.FixedImageSize) UpdateGallery();
				else RefreshGallery();
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
		public object Images {
			get {
				if(this.Gallery == null) return null;
				return this.Gallery.Images;
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
		public object HoverImages {
			get {
				if(this.Gallery == null) return null;
				return this.Gallery.HoverImages;
			}
		}
		[Description("Gets or sets the item's hover image. "), DefaultValue(null), Category("Appearance")]
		public Image HoverImage { 
			get { return hoverImage; } 
			set { 
				hoverImage = value; 
			}
		}
		[Description("Gets or sets the item's caption."), DefaultValue(""), Category("Appearance"), Localizable(true)]
		public string Caption { 
			get { return caption; } 
			set { 
				if(value == null) value = string.Empty;
				if(caption == value) return;
				caption = value;
				RefreshGallery();
			}
		}
		[Description("Gets or sets the item's description."), DefaultValue(""), Category("Appearance"), Localizable(true)]
		public string Description { 
			get { return description; } 
			set { 
				if(value == null) value = string.Empty;
				if(description == value) return;
				description = value;
				RefreshGallery();
			}
		}
		[Description("Gets a hint associated with the gallery item."), DefaultValue(""), Localizable(true)]
		public string Hint { 
			get { return hint; } 
			set { 
				if(value == null) value = string.Empty;
				hint = value; 
			}
		}
		[Description("Gets or sets the index of the image assigned to the gallery item."), 
		DefaultValue(-1), 
		Category("Appearance"),
		Editor(typeof(DevExpress.Utils.Design.ImageIndexesEditor), typeof(System.Drawing.Design.UITypeEditor)),
		DevExpress.Utils.ImageList("Images")
		]
		public int ImageIndex { 
			get { return imageIndex; } 
			set {
				if(value < -1) value = -1;
				if(this.Gallery != null && value >= DevExpress.Utils.ImageCollection.GetImageListImageCount(this.Gallery.Images)) value = -1;
				if(ImageIndex == value) return;
				imageIndex = value;
				RefreshGallery();
			}
		}
		[Description("Gets or sets the index of the hover image assigned to the gallery item."), 
		DefaultValue(-1), 
		Category("Appearance"), 
		Editor(typeof(DevExpress.Utils.Design.ImageIndexesEditor), typeof(System.Drawing.Design.UITypeEditor)),
		DevExpress.Utils.ImageList("HoverImages")
		]
		public int HoverImageIndex { 
			get { return hoverImageIndex; }
			set {
				if(value < -1) value = -1;
				if(this.Gallery != null && value >= DevExpress.Utils.ImageCollection.GetImageListImageCount(this.Gallery.HoverImages)) value = -1;
				if(HoverImageIndex == value) return;
				hoverImageIndex = value;
				RefreshGallery();
			}
		}
		[Description("Gets or sets whether the item is checked."), DefaultValue(false), Category("Behavior")]
		public bool Checked {
			get { return itemChecked; }
			set {
				if(itemChecked == value) return;
				itemChecked = value;
				if(Gallery != null) Gallery.OnCheckedChanged(this);
			}
		}
		[Editor(typeof(DevExpress.Utils.Editors.UIObjectEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(DevExpress.Utils.Editors.ObjectEditorTypeConverter))]
		[Description("Gets or sets an object that contains data on the current GalleryItem object."), DefaultValue(null), Category("Data")]
		public object Tag {
			get { return tag; }
			set { tag = value; }
		}
	}
	#endregion
	#region GalleryItemCollection
	/// <summary>
	/// Typed list of items for one group. Duplicates are allowed, and each insert stamps the owning
	/// group on the item and refreshes the gallery.
	/// </summary>
	public class GalleryItemCollection : System.Collections.CollectionBase {
		private GalleryItemGroup group;
		public GalleryItemCollection(GalleryItemGroup group) {
			this.group = group;
		}
		public GalleryItemCollection() { }
		[Description("Gets or sets the group which owns the current collection.")]
		public GalleryItemGroup Group {
			get { return group; }
			set { group = value; }
		}
		public int Add(GalleryItem item) {
			return List.Add(item);
		}
		/// <summary>
		/// Each item is inserted on its own, so the gallery refreshes once per item unless its
		/// updates are locked.
		/// </summary>
		public void AddRange(GalleryItem[] items) {
			foreach(GalleryItem item in items) Add(item);
		}
		public void Insert(int index, GalleryItem item) {
			List.Insert(index, item);
		}
		public void Remove(GalleryItem item) {
			List.Remove(item); 
		}
		public int IndexOf(GalleryItem item) {
			return List.IndexOf(item);
		}
		[Description("Provides indexed access to items in the collection.")]
		public GalleryItem this[int index] {
			// Read-only; an out-of-range index throws from the underlying list.
			get { return List[index] as GalleryItem; }
		}
		#region Protected Members
		/// <summary>
		/// Does nothing when the collection has no group or the group is not in a gallery.
		/// </summary>
		void RefreshGallery() {
			if(Group == null || Group.Gallery == null) return;
			Group.Gallery.RefreshGallery();
		}
		protected override void OnInsertComplete(int index, object value) {
			// A value inserted through the non-generic IList that is not a GalleryItem throws
			// InvalidCastException here.
			GalleryItem item = (GalleryItem)value;
			base.OnInsertComplete (index, value);
			item.SetGroup(Group);
			RefreshGallery();
		}
		/// <summary>
		/// The removed item keeps its group reference.
		/// </summary>
		protected override void OnRemoveComplete(int index, object value) {
			base.OnRemoveComplete (index, value);
			RefreshGallery();
		}
		protected override void OnClearComplete() {
			base.OnClearComplete ();
			RefreshGallery();
		}
		#endregion
	}
	#endregion
	#region GalleryItemGroup
	/// <summary>
	/// Named set of items shown together with a caption. Its item collection is created with a back
	/// reference to the group, and the group reaches its gallery through the collection it was
	/// inserted into.
	/// </summary>
	[TypeConverter(typeof(DevExpress.Utils.Design.UniversalTypeConverterEx)) ]
	public class GalleryItemGroup : IDisposable {
		/// <summary>
		/// Set by the owning collection on insert; Gallery returns null while it is null.
		/// </summary>
		GalleryItemGroupCollection collection;
		GalleryItemCollection items;
		string name = string.Empty;
		string caption;
		bool visible;
		object tag;
		public GalleryItemGroup() {
			this.items = new GalleryItemCollection(this);
			this.caption = string.Empty;
			this.visible = true;
		}
		/// <summary>
		/// Deep-copies the items through GalleryItem's copy constructor; visibility, caption and
		/// the Tag reference are copied directly.
		/// </summary>
		public GalleryItemGroup(GalleryItemGroup sourceGroup) : this() {
			visible = sourceGroup.Visible;
			caption = sourceGroup.Caption;
			tag = sourceGroup.Tag;
			for(int i = 0; i < sourceGroup.Items.Count; i ++)
				Items.Add(new GalleryItem(sourceGroup.Items[i]));
		}
		/// <summary>
		/// Removing the group from its collection refreshes the gallery once. The collection
		/// reference is cleared before the items are, so clearing the items finds no gallery and
		/// triggers no second refresh.
		/// </summary>
		public virtual void Dispose() {
			if(Collection != null) Collection.Remove(this);
			collection = null;
			Items.Clear();
		}
		[Editor(typeof(DevExpress.Utils.Editors.UIObjectEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(DevExpress.Utils.Editors.ObjectEditorTypeConverter))]
		[Description("Gets or sets an object that contains data on the current GalleryItemGroup object."), DefaultValue(null), Category("Data")]
		public object Tag {
			get { return tag; }
			set { tag = value; }
		}
		/// <summary>
		/// Removes the group from its old collection through InternalRemove, which bypasses the
		/// collection's hooks and so refreshes nothing, then records the new owner.
		/// </summary>
		internal void ReplaceCollection(GalleryItemGroupCollection newCollection) {
			if(newCollection == collection) return;
			if(collection != null) collection.InternalRemove(this);
			collection = newCollection;
		}
		protected GalleryItemGroupCollection Collection { get { return collection; } }
		/// <summary>
		/// Overwrites the back reference without removing the group from any earlier collection.
		/// </summary>
		internal void SetCollection(GalleryItemGroupCollection collection) {
			this.collection = collection;
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
		public DevExpress.XtraBars.Ribbon.Gallery.BaseGallery Gallery {
			get {
				if(Collection != null) return Collection.Gallery;
				return null;
			}
		}
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GalleryItemCollection Items { get { return items; } }
		protected internal virtual void RefreshGallery() {
			if(this.Gallery != null)
				this.Gallery.RefreshGallery();
		}
		[Localizable(true), Category("Appearance"), Description("Specifies the caption of the GalleryItemGroup object.")]
		public string Caption {
			get { return caption; }
			set {
				if(caption == value) return;
				caption = value;
				RefreshGallery();
			}
		}
		[Category("Behavior"), Description("Gets or sets whether the current GalleryItemGroup object is visible."), DefaultValue(true)]
		public bool Visible {
			get { return visible; }
			set {
				if(visible == value) return;
				visible = value;
				RefreshGallery();
			}
		}
	}
	#endregion
	#region GalleryItemGroupCollection
	/// <summary>
	/// Ordered set of groups owned by a gallery. Insertion records this collection as the group's
	/// owner, and every insert or remove refreshes the gallery.
	/// </summary>
	public class GalleryItemGroupCollection : System.Collections.CollectionBase {
		DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery;		
		public GalleryItemGroupCollection() {
		}
		public GalleryItemGroupCollection(DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery) {
			this.gallery = gallery;
		}
		[Description("Gets or sets the collection's owner.")]
		public DevExpress.XtraBars.Ribbon.Gallery.BaseGallery Gallery {
			get { return gallery; }
			set { gallery = value; }
		}
		public int Add(GalleryItemGroup item) {
			// A group already present is not added again; its existing index is returned. Insert
			// performs no such check.
			if(this.List.Contains(item)) return IndexOf(item);
			return List.Add(item);
		}
		public void AddRange(GalleryItemGroup[] groups) {
			foreach(GalleryItemGroup group in groups) Add(group);
		}
		public void Insert(int index, GalleryItemGroup group) {
			List.Insert(index, group);
		}
		public void Remove(GalleryItemGroup group) {
			List.Remove(group); 
		}
		/// <summary>
		/// If every group is hidden, shows the first one; that setter refreshes the gallery. An
		/// empty collection is left as is.
		/// </summary>
		internal void EnsureGroupVisible() {
			foreach(GalleryItemGroup group in this) {
				if(group.Visible) return;
			}
			if(Count > 0) this[0].Visible = true;
		}
		internal void InternalRemove(GalleryItemGroup group) {
			// Works on InnerList, so OnRemove/OnRemoveComplete do not run and no refresh happens.
			if(InnerList.Contains(group)) InnerList.Remove(group);
		}
		public bool Contains(GalleryItemGroup group) {
			return List.Contains(group);
		}
		[Description("Provides indexed access to individual Gallery Item Groups in the collection.")]
		public GalleryItemGroup this[int index] {
			get { return List[index] as GalleryItemGroup; }
		}
		public int IndexOf(GalleryItemGroup group) {
			return List.IndexOf(group);
		}
		protected virtual void RefreshGallery() {
			if(this.Gallery != null)
				this.Gallery.RefreshGallery();
		}
		/// <summary>
		/// True only when no group is hidden; an empty collection gives true.
		/// </summary>
		protected internal bool GetGroupsVisibility() {
			foreach(GalleryItemGroup group in this) {
				if(!group.Visible) return false;
			}
			return true;
		}
		protected override void OnInsertComplete(int index, object value) {
			base.OnInsertComplete (index, value);
			GalleryItemGroup group = (GalleryItemGroup)value;
			// The group's owner is overwritten by SetCollection rather than ReplaceCollection.
			group.SetCollection(this);
			RefreshGallery();
		}
		protected override void OnRemoveComplete(int index, object value) {
			// The removed group keeps its collection reference; GalleryItemGroup.Dispose is what
			// clears it.
			base.OnRemoveComplete (index, value);
			RefreshGallery();
		}
		public int VisibleGroupsCount {
			get { 
				int count = 0;
				for(int i = 0; i < this.Count; i++) 
					if(this[i].Visible) count++;
				return count;
			}
		}
		/// <summary>
		/// Builds a new list on each call, so later visibility changes do not alter a list already
		/// returned.
		/// </summary>
		public System.Collections.ArrayList VisibleGroups {
			get {
				System.Collections.ArrayList groups = new System.Collections.ArrayList();
				for(int i = 0; i < this.Count; i++)
					if(this[i].Visible) groups.Add(this[i]);
				return groups;
			}
		}
	}
	#endregion
	#region Events
	/// <summary>
	/// Event data naming a gallery and one of its items.
	/// </summary>
	public class GalleryItemEventArgs {
		DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery;
		GalleryItem item;
		public GalleryItemEventArgs(DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery, GalleryItem item) {
			this.gallery = gallery;
			this.item = item;
		}
		public DevExpress.XtraBars.Ribbon.Gallery.BaseGallery Gallery { get { return gallery; } }
		public GalleryItem Item { get { return item; } }
	}
	/// <summary>
	/// Adds the in-ribbon gallery link the click came through.
	/// </summary>
	public class GalleryItemClickEventArgs : GalleryItemEventArgs {
		RibbonGalleryBarItemLink inRibbonGalleryLink;
		public GalleryItemClickEventArgs(RibbonGalleryBarItemLink inRibbonGalleryLink, DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery, GalleryItem item) : base(gallery, item) {
			this.inRibbonGalleryLink = inRibbonGalleryLink;
		}
		public RibbonGalleryBarItemLink InRibbonGalleryLink { get { return inRibbonGalleryLink; } }
	}
	public class GalleryItemCustomDrawEventArgs : GalleryItemEventArgs {
		bool handled = false;
		object itemInfo;
		Rectangle bounds;
		GraphicsCache cache;
		/// <summary>
		/// itemInfo is cast to GalleryItemViewInfo to get the item, so any other type throws
		/// InvalidCastException before the fields are set.
		/// </summary>
		public GalleryItemCustomDrawEventArgs(GraphicsCache cache, DevExpress.XtraBars.Ribbon.Gallery.BaseGallery gallery, object itemInfo, Rectangle bounds) : 
			base(gallery, ((DevExpress.XtraBars.Ribbon.ViewInfo.GalleryItemViewInfo)itemInfo).Item) {
			this.cache = cache;
			this.itemInfo = itemInfo;
			this.bounds = bounds;
		}
		public object ItemInfo { get { return itemInfo; } }
		public Rectangle Bounds { get { return bounds; } }
		/// <summary>
		/// Starts false; a handler sets it to true to report that it drew the item itself.
		/// </summary>
		public bool Handled { get { return handled; } set { handled = value; } }
		public GraphicsCache Cache { get { return cache; } }
	}
	#endregion
}
