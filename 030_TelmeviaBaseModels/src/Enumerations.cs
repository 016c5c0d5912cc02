/*
 * Defines option sets used by MgmtCoSetting; only AccountNumberSettings has explicit values, with
 * Global as zero.
 */
namespace Telmevia.Base.Models {
	public enum AccountNumberSettings {
		AutoWithClientCodePrefix = 1,
		AutoWithGroupCodePrefix = 2,
		AutoWithNoPrefix = 3,
		Manual = 4,
		Global = 0
	}

	public enum LateFeeTypes {
		Fixed,
		Percentage
	}
	public enum PeriodClosingTypes {
		Tiered,
		SingleStep
	}
}
