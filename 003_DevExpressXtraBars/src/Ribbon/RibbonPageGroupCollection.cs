/*
 * Holds the ordered groups of one RibbonPage and rejects duplicates. Inserting a group subscribes
 * to its Disposed event, points the group at the page and reports an Add. Removal unsubscribes and
 * reports a Remove, while clearing reports a single Refresh. Every report goes to the page's
 * OnGroupCollectionChanged, which raises the ribbon's page-changed notice. Destroy disposes the
 * groups after emptying the list, so no group removal is reported.
 */
using System;
using System.Collections.Generic;
using DevExpress.XtraBars.Ribbon;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using DevExpress.XtraBars.Ribbon.Internal;

namespace DevExpress.XtraBars.Ribbon {
	[ListBindable(false)]
	public class RibbonPageGroupCollection : CollectionBase {
		RibbonPage page;
		public RibbonPageGroupCollection(RibbonPage page) {
			this.page = page;
		}
		public void Remove(RibbonPageGroup group) {
			if(List.Contains(group)) List.Remove(group);
		}
		protected RibbonPage Page { get { return page; } }
		[Description("Gets a page group at the specified index. ")]
		public RibbonPageGroup this[int index] { get { return this.List[index] as RibbonPageGroup; } }
		public int Add(RibbonPageGroup group) {
			int index = IndexOf(group);
			// A group that is already present is not added again; its current index is returned.
			if(index > -1) return index;
			return List.Add(group);
		}
		public void Insert(int index, RibbonPageGroup group) { 
			if(Contains(group)) return;
			// Clamps the index into 0..Count; with Count 2, index 5 inserts at 2 and index -1
			// inserts at 0.
			index = Math.Max(0, Math.Min(Count, index));
			List.Insert(index, group);
		}		
		public bool Contains(RibbonPageGroup group) {
			return List.Contains(group);
		}
		public int IndexOf(RibbonPageGroup group) {
			return List.IndexOf(group);
		}
		public void AddRange(RibbonPageGroup[] groups) {
			foreach(RibbonPageGroup group in groups) Add(group);
		}
		protected override void OnRemoveComplete(int index, Object value) {
			base.OnRemoveComplete(index, value);
			RibbonPageGroup group = (RibbonPageGroup)value;
			group.Disposed -= new EventHandler(OnGroupDisposed);
			OnCollectionChanged(new CollectionChangeEventArgs(CollectionChangeAction.Remove, value));			
		}
		protected override void OnClear() {
			// The inner list is emptied here directly, so OnRemoveComplete does not run for the
			// groups. Their Disposed handlers stay attached, and one Refresh is reported instead
			// of a Remove for each group.
			this.InnerList.Clear();
			base.OnClear();
			OnCollectionChanged(new CollectionChangeEventArgs(CollectionChangeAction.Refresh, null));
		}
		protected override void OnInsertComplete(int index, Object value) {
			RibbonPageGroup group = (RibbonPageGroup)value;
			// Once subscribed, a group that is disposed later takes itself out of this list
			// through OnGroupDisposed.
			group.Disposed += new EventHandler(OnGroupDisposed);
			group.SetPage(page);
			base.OnInsertComplete(index, value);
			OnCollectionChanged(new CollectionChangeEventArgs(CollectionChangeAction.Add, value));
		}
		private void OnGroupDisposed(object sender, EventArgs e) {
			// Removing through List runs OnRemoveComplete, which unsubscribes the handler and
			// reports a Remove.
			if(List.Contains(sender)) List.Remove(sender);
		}
		protected virtual void OnCollectionChanged(CollectionChangeEventArgs e) {
			if(Page != null) Page.OnGroupCollectionChanged(e);
		}
		internal void Destroy() {
			// The list is copied and InnerList is cleared before disposal, which skips the remove
			// hooks; each group's Dispose then finds itself absent from Page.Groups and changes
			// nothing.
			ArrayList list = new ArrayList(this.List);
			this.InnerList.Clear();
			foreach(RibbonPageGroup group in list) 
				group.Dispose();
		}
		protected internal ArrayList VisibleGroups {
			get {
				// A new list is built on each read, in collection order.
				ArrayList res = new ArrayList();
				for(int i = 0; i < Count; i++) 
					if(this[i].Visible) res.Add(this[i]);
				return res;
			}
		}
	}
	/// <summary>
	/// Event data naming one page group; RibbonPageGroup.RaiseCaptionButtonClick passes it to the
	/// CaptionButtonClick handlers.
	/// </summary>
	public class RibbonPageGroupEventArgs : EventArgs {
		RibbonPageGroup pageGroup;
		public RibbonPageGroupEventArgs(RibbonPageGroup pageGroup) {
			this.pageGroup = pageGroup;
		}
		public RibbonPageGroup PageGroup { get { return pageGroup; } }
	}
}
