/*
 * Builds an ACH transfer file from a list of transfer objects. The transfers are first merged into
 * one item per client, hidden expense GL account and bank account, then written as entry records
 * under a single batch header, with an optional offsetting entry. BuildACHFile is the entry point:
 * it loads the bank from the database, calls RebuildTransferObjects to fill the shared mARTO list,
 * and hands the assembled records to the ACH generator to write. Failures are reported through the
 * ermsg reference and a false return rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.Collections;

using System.Data;

using CaliberData;
using SharedObjects;
using AlmeVo;
using Common_Objects;
using BelteLin;

using Microsoft.VisualBasic;





namespace CDAcha
{
    public class CDAcha
    {
    
        private string mCNString = "";
        private string mWSURL = "";
        private Enums.ConnectionTypes mCNType;
        /// <summary>
        /// Merged items from the last RebuildTransferObjects call. This is null until then, and
        /// GetCDAchaItem requires it to be set.
        /// </summary>
        private List<CDACHAItem> mARTO = null;

        /// <summary>
        /// Only stores the connection settings; BuildACHFile passes them to Data when it loads the
        /// bank account.
        /// </summary>
        public CDAcha(string wsURL, string cnString, Enums.ConnectionTypes cnType)
        {
            mCNString = cnString;
            mWSURL = wsURL;
            mCNType = cnType;
        }

        /// <summary>
        /// Resets the grouped items and fills them from the transfer list. Errors reach the caller,
        /// and the return value is always null; callers rely on mARTO instead.
        /// </summary>
        private System.Collections.ArrayList RebuildTransferObjects(System.Collections.ArrayList art)
        {
            System.Collections.ArrayList toret = null;

            // A new list is made on each call, so items from an earlier build never carry into the
            // next file.
            mARTO = new List<CDACHAItem>();
            foreach (ParentTransferObject tobj in art)
            {
                GetCDAchaItem(tobj);
            }

            return toret;
        }

        /// <summary>
        /// Merges one transfer into mARTO by linear search on client, hidden expense GL account and
        /// bank account number. A match adds this transfer's total; otherwise a new item is
        /// appended. For example, two transfers for the same client and account with totals 100 and
        /// 50 become one item of 150. Routing number and client name are not part of the key, so a
        /// merged item keeps the values of the first transfer seen.
        /// </summary>
        private void GetCDAchaItem(ParentTransferObject tobj)
        {
            foreach (CDACHAItem ctobj in mARTO)
            {
                // The single & evaluates all three comparisons; since none has side effects, the
                // outcome matches &&.
                if (ctobj.ClientID == tobj.ClientID & ctobj.HiddenExpenseGLAccountID == tobj.HiddenExpenseGLAccountID & ctobj.BankAccountNumber == tobj.BankAccountNumber)
                {
                    ctobj.Total += tobj.Total();
                    return;
                }
            }

            CDACHAItem ci = new CDACHAItem(tobj);
            mARTO.Add(ci);
        }

        /// <summary>
        /// Holds one merged transfer. Client ID and name are fixed at construction, while Total is
        /// raised by GetCDAchaItem for each later matching transfer.
        /// </summary>
        class CDACHAItem
        {
            private string mClientName = "";
            private int mClientID = 0;
            private int mHiddenExpenseGLAccountID = 0;
            private int mClientCDAPGLAccountID = 0;
            private string mBankAccountNumber = "";
            private string mRoutingNumber = "";
            private decimal mTotal = 0;

            public CDACHAItem(ParentTransferObject pto)
            {
                mClientID = pto.ClientID;
                mClientName = pto.ClientName;
                HiddenExpenseGLAccountID = pto.HiddenExpenseGLAccountID;
                ClientCDAPGLAccountID = pto.ClientCDAPGLAccountID;
                BankAccountNumber = pto.BankAccountNumber;
                RoutingNumber = pto.RoutingNumber;
                // Total() is called once per transfer here, and later matches add their own
                // Total() to this value.
                Total = pto.Total();
            }

            public int ClientID
            {
                get
                {
                    return mClientID;
                }
            }
            
            public string ClientName
            {
                get
                {
                    return mClientName;
                }
            }

            public int HiddenExpenseGLAccountID
            {
                get
                {
                    return mHiddenExpenseGLAccountID;
                }
                set
                {
                    mHiddenExpenseGLAccountID = value;
                }
            }

            public int ClientCDAPGLAccountID
            {
                get
                {
                    return mClientCDAPGLAccountID;
                }
                set
                {
                    mClientCDAPGLAccountID = value;
                }
            }

            public decimal Total
            {
                get
                {
                    return mTotal;
                }
                set
                {
                    mTotal = value;
                }
            }

            public string BankAccountNumber
            {
                get
                {
                    return mBankAccountNumber;
                }
                set
                {
                    mBankAccountNumber = value;
                }
            }

            public string RoutingNumber
            {
                get
                {
                    return mRoutingNumber;
                }
                set
                {
                    mRoutingNumber = value;
                }
            }

        }

        /// <summary>
        /// Returns true only after the generator writes the file to fp. Every early exit returns
        /// false with ermsg set, including exceptions, whose message is copied into ermsg.
        /// </summary>
        public bool BuildACHFile(System.Collections.ArrayList transobj, System.Data.DataSet ds, string mgmtconame, int hiddenexaccountid, System.DateTime td, ref string ermsg, string fp)
        {
            bool toret = false;

            try
            {
                Data cdata = new Data(mCNString, mWSURL, mCNType);
                Common_Objects.Bank bk = null;
                System.Data.DataSet B = new DataSet();
                // The stored procedure's result lands in table B; a failed fill returns false with
                // ermsg set by the call.
                if (!cdata.ExecuteSPFill("[LoadCDACHBankAccount]", "B", ref B, ref ermsg))
                {
                    return false;
                }
                else
                {
                    
                    string MgmtCoTaxID = "";
                    

                    // Only the first row is used; with no rows bk stays null and the check below
                    // stops the build.
                    foreach (System.Data.DataRow dr in B.Tables["B"].Rows)
                    {
                        bk = new Bank(dr);
                        MgmtCoTaxID = AlmeVo.xNullFunctions.sNull(dr["TaxIDNumber"], 0, true);
                        break;
                    }

                    if (bk == null)
                    {
                        ermsg = "No bank is linked to the CD cash account.";
                        return false;
                    }

                    // Must run before the record loop below, which reads mARTO.
                    RebuildTransferObjects(transobj);

                    //create the ach generator
                    BelteLin.ACHFileGeneration achgen = new BelteLin.ACHFileGeneration(false);

                    int seqnum = 1;

                    //create the ar automation
                    BelteLin.ARAutomation mainar = new BelteLin.ARAutomation(SharedObjects.Globals.gUsr);

                    bool hasach = false;

                    //get the destination abd origin data to make a record one
                    BelteLin.ACHClasses.Record5 rec5 = null;
                    BelteLin.ACHClasses.Record1 rec1 = new BelteLin.ACHClasses.Record1();
                    // The destination uses the alternate routing number when it is non-empty, else
                    // the check routing number. IIf evaluates both arguments before choosing.
                    rec1.R1ImmediateDestinationField1 = Interaction.IIf(bk.AlternateDestinationRoutingNumber.ToString() == "", bk.CheckRoutingNumber.ToString(), bk.AlternateDestinationRoutingNumber.ToString()).ToString();
                    rec1.R1ImmediateDestionationNameField1 = bk.Name;
                    rec1.R1ImmediateOriginField1 = bk.CheckRoutingNumber;
                    rec1.R1ImmediateOriginNameField1 = BelteLin.Globals.gMgmtCo.Name;
                    achgen.ACHRecord1 = rec1;

                    rec5 = null;
                    // All non-zero items go into one batch header, created on the first such item.
                    // Negative totals are included, since only zero is skipped.
                    foreach(CDACHAItem citem in mARTO)
                    {
                        if (citem.Total != 0)
                        {
                            hasach = true;
                            //make this the top node for the transfer
                            if (rec5 == null)
                            {

                                rec5 = new BelteLin.ACHClasses.Record5();

                                rec5.R5CompanyDescriptionField = "Transfer";
                                // The company ID is a leading 1 followed by the tax ID without
                                // dashes, so 12-3456789 becomes 1123456789.
                                rec5.R5CompanyIDField1 = "1" + MgmtCoTaxID.Replace("-", "");
                                rec5.R5CompanyNameField = mgmtconame;
                                // The same date serves as both effective and settlement date.
                                rec5.R5EffectiveEntryDateField = td;
                                rec5.R5OrginatingDFIIDField = bk.CheckRoutingNumber;
                                rec5.R5OriginatorStatusCodeField = "1";
                                rec5.R5ServiceClassCodeField = "200";
                                rec5.R5SettlementDateField = td;
                                rec5.R5StandardEntryClassCodeField = "CCD";
                                // The batch keeps the first item's bank account number, and the
                                // balancing entry below is written against it.
                                rec5.BankAccountNumber = citem.BankAccountNumber;
                            }

                            BelteLin.ACHClasses.Record6 rec6 = null;

                            
                            rec6 = new BelteLin.ACHClasses.Record6();

                            rec6.HomeownersBankAccountNumber = citem.BankAccountNumber;
                            rec6.HomeownersBankAccountRoutingNum = citem.RoutingNumber;
                            rec6.IndividualNameField = citem.ClientName;
                            rec6.IndividualIDField = "";
                            // Sequence numbers run from 1 across the entries and continue into the
                            // balancing entry, so three entries take 1 to 3 and the balancing
                            // entry takes 4.
                            rec6.SequenceNumber = seqnum;

                            // This is checked per entry, after hasach is set. The first eight
                            // characters of the routing number form the left part of the trace
                            // number, so a shorter value would make Substring throw.
                            if (bk.CheckRoutingNumber.Length < 8)
                            {
                                ermsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again.";
                                return false;
                            }

                            rec6.TraceNumberFieldLeft = bk.CheckRoutingNumber.Substring(0, 8);
                            rec6.TransactionCodeField = "27";
                            rec6.Amount = citem.Total;
                            seqnum++;
                            rec5.Record6s.Add(rec6);
                        }
                    }

                    if (rec5 != null)
                    {
                        rec1.Record5s.Add(rec5);
                    }

                    rec5 = null;
                    //Now add the balancing entry
                    foreach (BelteLin.ACHClasses.Record5 r5 in rec1.Record5s)
                    {
                        // The balancing entry is added only when the bank is not flagged
                        // UnbalancedACH.
                        if (bk.UnbalancedACH == false)
                        {//only add the balancing transaction if the bank is balanced
                            Decimal _total = 0;
                            foreach (BelteLin.ACHClasses.Record6 r6 in r5.Record6s)
                            {
                                _total += r6.DecimalAmount;
                            }

                            // Only a positive sum gets a balancing entry. For entries of 100 and
                            // 50 it carries 150, while a zero or negative net adds nothing.
                            if (_total > 0)
                            {

                                BelteLin.ACHClasses.Record6 newRecord6 = new BelteLin.ACHClasses.Record6();
                                newRecord6.Amount = _total;
                                newRecord6.HomeownersBankAccountNumber = r5.BankAccountNumber;
                                // The balancing entry pairs the batch's account number with the
                                // bank's own check routing number, and uses the company name as
                                // the individual name.
                                newRecord6.HomeownersBankAccountRoutingNum = bk.CheckRoutingNumber;
                                newRecord6.IndividualNameField = r5.R5CompanyNameField;
                                newRecord6.SequenceNumber = seqnum;

                                if (bk.CheckRoutingNumber.Length < 8)
                                {
                                    ermsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again.";
                                    return false;
                                }

                                newRecord6.TraceNumberFieldLeft = bk.CheckRoutingNumber.Substring(0, 8);
                                newRecord6.TransactionCodeField = "22";
                                seqnum++;
                                r5.Record6s.Add(newRecord6);
                            }
                        }
                    }

                    // hasach is set true only when some item has a non-zero total, so no file is
                    // generated when every total is zero.
                    if (hasach == false)
                    {
                        ermsg = "There is no ACH data for this client, the resulting file would contain no meaningful information.\r\nThis operation will be aborted.";
                        return false;
                    }
                    else
                    {

                        // GenerateFile writes to fp and sets ermsg on failure, which is passed
                        // back unchanged.
                        if (achgen.GenerateFile(fp, ref ermsg) == false)
                        {
                            return false;
                        }
                    }



                }
            }
            catch (Exception ex)
            {
                ermsg = ex.Message;
                return false;
            }

            return true;
        }

    }
}
