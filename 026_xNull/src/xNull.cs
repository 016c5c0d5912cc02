/*
 * Static extension methods on object that turn loosely typed values, such as database fields, into
 * typed values or quoted text literals. Each converter takes a dir flag: 0 returns a .NET value
 * and replaces null or failed conversions with a default, while any other value selects a text or
 * numeric form of the input. Every converter handles each dir value and each input on its own.
 * IsNumeric and Ensure2Digits are helpers, used by bNull and dNull respectively.
 */
using System;

namespace xNull {
    public static class xNull {
        /// <summary>
        /// DebuggerStepThrough makes the debugger step over these converters rather than into them;
        /// the same attribute is on each converter.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        public static Decimal decNull(this Object value,
                                      int dir = 0,
                                      bool AllowNull = true) {
            if (dir == 0) {
                if (value == null) {
                    return Decimal.Zero;
                } else {
                    try {
                        // Any conversion exception is caught, so DBNull, unparsable text such as
                        // "abc" and out-of-range values all come back as zero instead of throwing.
                        return Convert.ToDecimal(value);
                    } catch (Exception ex) {
                        return Decimal.Zero;
                    }
                }
            } else {
                if (value == null) {
                    if (AllowNull) {
                        return Decimal.Zero;
                    } else {
                        return Decimal.Zero;
                    }
                } else {
                    try {
                        return Convert.ToDecimal(value);
                    } catch (Exception ex) {
                        return Decimal.Zero;
                    }
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        public static Double dblNull(this Object value,
                                     int dir = 0,
                                     bool AllowNull = true) {
            if (dir == 0) {
                if (value == null) {
                    return 0;
                } else {
                    try {
                        // Strings are parsed with the current culture, and a failed parse gives 0
                        // rather than an exception.
                        return Convert.ToDouble(value);
                    } catch (Exception ex) {
                        return 0;
                    }
                }
            } else {
                if (value == null) {
                    if (AllowNull) {
                        return 0;
                    } else {
                        return 0;
                    }
                } else {
                    try {
                        return Convert.ToDouble(value);
                    } catch (Exception ex) {
                        return 0;
                    }
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        public static Int32 iNull(this Object value,
                                  int dir = 0,
                                  bool AllowNull = true) {
            if (dir == 0) {
                if (value == null) {
                    return 0;
                } else {
                    try {
                        // Doubles are rounded to nearest even, so 2.5 gives 2 and 3.5 gives 4, but
                        // the string "2.5" cannot be parsed as an integer and falls into the
                        // catch, returning 0.
                        return Convert.ToInt32(value);
                    } catch (Exception ex) {
                        return 0;
                    }
                }
            } else {
                if (value == null) {
                    if (AllowNull) {
                        return 0;
                    } else {
                        return 0;
                    }
                } else {
                    try {
                        return Convert.ToInt32(value);
                    } catch (Exception ex) {
                        return 0;
                    }
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        public static String sNull(this Object value,
                                   int dir = 0,
                                   bool AllowNull = true) {
            if (dir == 0) {
                if (value == null) {
                    // With dir 0 a missing value becomes an empty string, so callers can use the
                    // result without a null check.
                    return "";
                } else {
                    try {
                        return Convert.ToString(value);
                    } catch (Exception ex) {
                        return "";
                    }
                }
            } else {
                if (value == null) {
                    if (AllowNull) {
                        // Null becomes the bare word NULL when AllowNull is true, or an empty
                        // quoted literal when it is false.
                        return "NULL";
                    } else {
                        return "''";
                    }
                } else {
                    try {
                        // Each embedded single quote is doubled before the value is wrapped in
                        // quotes, so it's becomes 'it''s'.
                        return "'" + Convert.ToString(value).Replace("'", "''") + "'";
                    } catch (Exception ex) {
                        return "''";
                    }
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        public static Object dNull(this Object value,
                                   int dir = 0,
                                   bool AllowNull = true) {
            if (dir == 0) {
                if (value == null) {
                    // Null and unconvertible values both become DateTime.MinValue, returned boxed
                    // because the method's return type is object.
                    return Convert.ToDateTime(DateTime.MinValue);
                } else {
                    try {
                        return Convert.ToDateTime(value);
                    } catch (Exception ex) {
                        return Convert.ToDateTime(DateTime.MinValue);
                    }
                }
            } else {
                if (value == null)
                    return "'20000101 00:00:00'";
                else {
                    String ret = "";
                    // Unlike the other branches, this conversion sits outside a try, so an
                    // unconvertible value throws to the caller.
                    var dt = Convert.ToDateTime(value);
                    // Builds a year, month, day, space, hours:minutes:seconds text with no
                    // separators in the date part. Each part after the year is padded to two
                    // digits, so month 3 becomes 03 and 9 seconds becomes 09.
                    ret = dt.Year +
                        Ensure2Digits(dt.Month) +
                        Ensure2Digits(dt.Day) +
                        " " +
                        Ensure2Digits(dt.Hour)+
                        ":"+
                        Ensure2Digits(dt.Minute)+
                        ":"+
                        Ensure2Digits(dt.Second);
                    return "'" + ret + "'";
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        public static bool bNull(this Object value,
                                 int dir = 0,
                                 bool AllowNull = true,
                                 Exception ex = null) {
            if (dir == 0) {
                if (value == null) {
                    return false;
                } else {
                    // Check if we are dealing with DBNull object type
                    if (Convert.IsDBNull(value)) {
                        return false;
                    }
                    try {
                        // Accepts real booleans, numbers (non-zero is true) and the strings "True"
                        // or "False"; other strings throw and give false.
                        return Convert.ToBoolean(value);
                    } catch (Exception exx) {
                        return false;
                    }
                }
            } else {
                if (value == null) {
                    if (AllowNull) {
                        return false;
                    } else {
                        return false;
                    }
                } else {
                    // Check if we are dealing with DBNull object type
                    if (Convert.IsDBNull(value)) {
                        if (AllowNull) {
                            return false;
                        } else {
                            return false;
                        }
                    }
                    // Check if we are dealing with a numeric first
                    if (IsNumeric(value.ToString())) {
                        try {
                                    // The value is rounded to an integer before the zero test:
                                    // "0.4" rounds to 0 and gives false, "2.7" rounds to 3 and
                                    // gives true, and "-1" gives true because of Math.Abs.
                                    if (Math.Abs(Convert.ToInt32(Convert.ToDouble(value))) != 0) return true;
                                    else return false;
                        } catch (Exception exx) {
                            return false;
                        }
                    } else {
                        if (AllowNull) {
                            return false;
                        } else {
                            return false;
                        }
                    }
                }
            }
        }

        public static bool IsNumeric(this String str) {
            double myNum = 0;
            // Uses the current culture's number format, so whether a decimal or thousands
            // separator is accepted depends on the running culture.
            if (Double.TryParse(str, out myNum)) {
                return true;
            } else return false;
        }
        /// <summary>
        /// Only one-character results are padded: 7 becomes "07", while 12 stays "12" and -5 stays
        /// "-5" because its text is already two characters.
        /// </summary>
        public static string Ensure2Digits(int input)
            {
            //add a zero in the first digit place if the numer has only one digit
            if (input.ToString().Length == 1)
                {
                    return "0" + input.ToString();
                }
                else
                {
                    return input.ToString();
                }
            }



    }
}
