Option Strict Off
Option Explicit On

Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsRow
        Inherits Global.System.Data.DataRow
        
        Private tableApplicants As ApplicantsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AddressOnLicense() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.AddressOnLicenseColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AddressOnLicense' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.AddressOnLicenseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FormerLastNames1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.FormerLastNames1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FormerLastNames1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.FormerLastNames1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property FormerLastNames2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.FormerLastNames2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FormerLastNames2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.FormerLastNames2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Height1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Height1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Height1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Height1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Height2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Height2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Height2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Height2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Weight1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Weight1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Weight1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Weight1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Weight2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Weight2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Weight2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Weight2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Sex1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Sex1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sex1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Sex1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Sex2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Sex2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sex2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Sex2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EyeColor1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EyeColor1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EyeColor1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EyeColor1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EyeColor2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EyeColor2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EyeColor2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EyeColor2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Hair1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Hair1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Hair1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Hair1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Hair2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Hair2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Hair2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Hair2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MaritalStatus() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.MaritalStatusColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MaritalStatus' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.MaritalStatusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property USCitizen1() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.USCitizen1Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USCitizen1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.USCitizen1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property USCitizen2() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.USCitizen2Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USCitizen2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.USCitizen2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Smoker() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SmokerColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Smoker' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SmokerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Animals() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.AnimalsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Animals' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.AnimalsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AnimalInfo() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.AnimalInfoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AnimalInfo' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.AnimalInfoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentRent() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentRentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentRent' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentRentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentApartmentName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentApartmentNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentApartmentName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentApartmentNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentOwnerManagerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentOwnerManagerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentOwnerManagerName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentOwnerManagerNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentOwnerManagerPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentOwnerManagerPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentOwnerManagerPhone' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentOwnerManagerPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentReasonForLeaving() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentReasonForLeavingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentReasonForLeaving' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentReasonForLeavingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorUnitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorUnitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorUnitNumber' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorUnitNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorAddress1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorAddress1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorAddress1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorAddress1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorAddress2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorAddress2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorAddress2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorCity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorCityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorState() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorState' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorStateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorCountry() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorCountryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorCountry' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorCountryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorRent() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorRentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorRent' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorRentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorApartmentName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorApartmentNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorApartmentName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorApartmentNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorOwnerManagerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorOwnerManagerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorOwnerManagerName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorOwnerManagerNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorOwnerManagerPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorOwnerManagerPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorOwnerManagerPhone' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorOwnerManagerPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorReasonForLeaving() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorReasonForLeavingColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorReasonForLeaving' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorReasonForLeavingColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1Address1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1Address1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1Address1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1Address1Column) = value
            End Set
        End Property
        
    End Class
    
End Class
