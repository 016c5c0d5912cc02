/*
 * Groups creator and modifier user ids with creation and last-modified timestamps, all starting at
 * their type defaults.
 */
using System;

namespace Telmevia.Base.Models {
	/// <summary>
	/// Base row structure
	/// </summary>
	public class BaseRow {
		public int CreatedBy { get; set; }
		public DateTime DateCreated { get; set; }
		public int ModifiedBy { get; set; }
		public DateTime LastModified { get; set; }
	}
}
