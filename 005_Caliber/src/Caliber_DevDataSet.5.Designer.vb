Option Strict Off
Option Explicit On

Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BankState() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.BankStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BankState' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.BankStateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BankZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.BankZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BankZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.BankZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MajorCreditCards() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.MajorCreditCardsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MajorCreditCards' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.MajorCreditCardsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property OtherIncome() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.OtherIncomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OtherIncome' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.OtherIncomeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PastCreditProblems() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PastCreditProblemsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PastCreditProblems' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PastCreditProblemsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Evicted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EvictedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Evicted' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EvictedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EarlyTermination() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EarlyTerminationColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EarlyTermination' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EarlyTerminationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bankruptcy() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.BankruptcyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bankruptcy' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.BankruptcyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SuedForRent() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SuedForRentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SuedForRent' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SuedForRentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SuedForDamage() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SuedForDamageColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SuedForDamage' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SuedForDamageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FelonyConviction() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.FelonyConvictionColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FelonyConviction' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.FelonyConvictionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FelonyPending() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.FelonyPendingColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FelonyPending' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.FelonyPendingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FelonyInfo() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.FelonyInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FelonyInfo' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.FelonyInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Referred() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.ReferredColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Referred' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.ReferredColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LocatorAgentCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.LocatorAgentCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LocatorAgentCompanyName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.LocatorAgentCompanyNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LocatorAgentName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.LocatorAgentNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LocatorAgentName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.LocatorAgentNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property OtherReferredBy() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.OtherReferredByColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OtherReferredBy' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.OtherReferredByColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SelfReferred() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SelfReferredColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelfReferred' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SelfReferredColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SelfReferredSourceType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SelfReferredSourceTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelfReferredSourceType' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SelfReferredSourceTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SelfReferredSourceInfo() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SelfReferredSourceInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelfReferredSourceInfo' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SelfReferredSourceInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactAddress' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactAddressColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactCity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactCityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactState() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactState' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactStateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactWorkPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactWorkPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactWorkPhone' in table 'Applicants' is DBNull" & _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactWorkPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactHomePhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactHomePhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactHomePhone' in table 'Applicants' is DBNull" & _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactHomePhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactCellPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactCellPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactCellPhone' in table 'Applicants' is DBNull." & _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactCellPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EmergencyContactRelationship() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EmergencyContactRelationshipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EmergencyContactRelationship' in table 'Applicants' is DBNu" & _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EmergencyContactRelationshipColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EntryAffidavitPerson() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EntryAffidavitPersonColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntryAffidavitPerson' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EntryAffidavitPersonColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IsDeleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.IsDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IsDeleted' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.IsDeletedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DateCreated() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.DateCreatedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DateCreated' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.DateCreatedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CreatedBy() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CreatedByColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CreatedBy' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CreatedByColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LastModified() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.LastModifiedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LastModified' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.LastModifiedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ModifiedBy() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.ModifiedByColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ModifiedBy' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.ModifiedByColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CellPhone1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CellPhone1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CellPhone1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CellPhone1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CellPhone2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CellPhone2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CellPhone2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CellPhone2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IDNumber1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.IDNumber1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDNumber1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.IDNumber1Column) = value
            End Set
        End Property
        
    End Class
    
End Class
