/*
 * Keeps the ordered pages of one RibbonControl and ignores duplicate pages. Each inserted page is
 * bound to the ribbon, watched for disposal and announced through OnPageAdded. Removal stops
 * watching the page and calls OnPageRemoved, and a page that is disposed takes itself out of the
 * list. FirstVisiblePage and VisiblePages filter by Visible. Destroy disposes every page without
 * raising removal notices.
 */
using System;
using System.Collections.Generic;
using DevExpress.XtraBars.Ribbon;
using System.Collections;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace DevExpress.XtraBars.Ribbon {
	[ListBindable(false)]
	public class RibbonPageCollection : CollectionBase {
		RibbonControl ribbon;
		public RibbonPageCollection(RibbonControl ribbon) {
			this.ribbon = ribbon;
		}
		protected RibbonControl Ribbon { get { return ribbon; } }
		[Description("Gets a page at the specified index. ")]
		public RibbonPage this[int index] { get { return this.List[index] as RibbonPage; } }		
		public void Remove(RibbonPage page) {
			if(List.Contains(page)) List.Remove(page);
		}
		public int Add(RibbonPage page) {
			// A page that is already present keeps its position, and its existing index is
			// returned.
			if(List.Contains(page)) return List.IndexOf(page);
			return List.Add(page);
		}
		public void AddRange(RibbonPage[] pages) {
			foreach(RibbonPage page in pages) Add(page);
		}
		public void Insert(int index, RibbonPage page) { 
			if(Contains(page)) return;
			// Clamps the index into 0..Count; with Count 3, index 7 inserts at 3 and index -2
			// inserts at 0.
			index = Math.Max(0, Math.Min(Count, index));
			List.Insert(index, page);
		}
		public bool Contains(RibbonPage page) {
			return List.Contains(page);
		}
		public int IndexOf(RibbonPage page) {
			return List.IndexOf(page);
		}
		protected override void OnInsertComplete(int index, Object value) {
			RibbonPage page = (RibbonPage)value;
			// The page gets its ribbon before the ribbon hears of the addition, so OnPageAdded
			// already sees page.Ribbon set.
			page.SetRibbon(this.Ribbon);
			base.OnInsertComplete(index, value);
			page.Disposed += new EventHandler(page_Disposed);
			this.Ribbon.OnPageAdded(page);
		}
		private void page_Disposed(object sender, EventArgs e) {
			if(List.Contains(sender)) List.Remove(sender);
		}
		protected override void OnRemoveComplete(int index, Object value) {
			base.OnRemoveComplete(index, value);
			RibbonPage page = (RibbonPage)value;
			page.Disposed -= new EventHandler(page_Disposed);
			this.Ribbon.OnPageRemoved(page);
		}
		protected override void OnClear() {
			// Removing from the end, one page at a time, runs OnRemoveComplete for each page, so
			// every page is unsubscribed and reported to the ribbon; going backward keeps the
			// remaining indices valid.
			for(int i = Count - 1; i >= 0; i--) RemoveAt(i);
		}
		protected internal RibbonPage FirstVisiblePage {
			get {
				if (Count == 0) return null;
				// In design mode the first page is returned even when it is hidden.
				if (Ribbon.IsDesignMode)
					return this[0];
				for (int i = 0; i < Count; i++) {
					if (this[i].Visible)
						return this[i];
				}
				return null;
			}
		}
		internal void Destroy() {
			// The list is copied and InnerList is cleared before disposal, which skips the remove
			// hooks; each page's own Dispose then finds itself absent from Pages and changes
			// nothing.
			ArrayList list = new ArrayList(this.List);
			this.InnerList.Clear();
			foreach(RibbonPage page in list) 
				page.Dispose();
		}
		protected internal ArrayList VisiblePages {
			get {
				ArrayList res = new ArrayList();
				for(int i = 0; i < Count; i++) 
					if(this[i].Visible) res.Add(this[i]);
				return res;
			}
		}
	}
}
