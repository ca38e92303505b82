/*
 * An attribute that stores one SupportedByRibbonKind value, which can be changed later through
 * Support.
 */
using System;

namespace DevExpress.XtraBars.Ribbon {
	public class SupportedByRibbon : Attribute {
		SupportedByRibbonKind support;
		public SupportedByRibbon(SupportedByRibbonKind support) {
			this.support = support;
		}
		public SupportedByRibbonKind Support { get { return support; } set { support = value; } }
	}
}
