/*
 * A postal address of seven strings, each defaulting to empty. Equality is by value across all
 * seven, and the hash code is built from the same fields. Two separately loaded addresses
 * therefore compare equal when every part matches exactly.
 */
using System;
using System.Collections.Generic;

namespace Abstracts.General
{

    [Serializable]
    public abstract class AddressABS
    {
        public string UnitNumber { get; set; } = "";
        public string Address1 { get; set; } = "";
        public string Address2 { get; set; } = "";
        public string City { get; set; } = "";
        public string State { get; set; } = "";
        public string Zip { get; set; } = "";
        public string Country { get; set; } = "";


        public override bool Equals(object obj)
        {
            // Subclass instances go to the typed overload; other objects compare by reference.
            if (obj != null && obj.GetType().IsSubclassOf(typeof(AddressABS)))
            {
                return this.Equals((AddressABS)obj);
            }
            return base.Equals(obj);
        }

        public bool Equals(AddressABS oAddress)
        {
            // Returns false for null; strings compare exactly and case-sensitively, so "Main St"
            // and "main st" differ, and an empty Address2 differs from a null one.
            return (oAddress != null &&
                    UnitNumber == oAddress.UnitNumber &&
                    Address1 == oAddress.Address1 &&
                    Address2 == oAddress.Address2 &&
                    City == oAddress.City &&
                    State == oAddress.State &&
                    Zip == oAddress.Zip &&
                    Country == oAddress.Country);
        }

        /// <summary>
        /// Starts from a fixed seed, then adds each field in the order Equals uses; a null string
        /// adds 0.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = -1449465444;

            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.UnitNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Address1);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Address2);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.City);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.State);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Zip);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Country);
            return iHashCode;
        }
    }
}
