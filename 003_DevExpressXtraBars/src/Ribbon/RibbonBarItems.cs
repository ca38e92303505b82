/*
 * Item collection of a ribbon bar manager, with a helper that builds a BarButtonGroup from button
 * items on the same manager.
 */
using DevExpress.XtraBars;

namespace DevExpress.XtraBars.Ribbon {
	public class RibbonBarItems : BarItems {
		public RibbonBarItems(RibbonBarManager manager) : base(manager) {}
		public BarButtonGroup CreateButtonGroup(params BarBaseButtonItem[] items) {
			BarButtonGroup group = new BarButtonGroup(this.Manager, items);
			return group;
		}
	}
}
