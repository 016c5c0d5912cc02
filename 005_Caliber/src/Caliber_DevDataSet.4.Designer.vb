Option Strict Off
Option Explicit On

Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1Address2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1Address2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1Address2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1Address2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1City() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1CityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1City' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1CityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1State() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1StateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1State' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1StateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1ZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1ZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1ZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1ZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1Country() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1CountryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1Country' in table 'Applicants' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1CountryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1Phone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1PhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1Phone' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1PhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1Position() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1PositionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1Position' in table 'Applicants' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1PositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1MonthlyIncome() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1MonthlyIncomeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1MonthlyIncome' in table 'Applicants' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1MonthlyIncomeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1SupervisorName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1SupervisorNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1SupervisorName' in table 'Applicants' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1SupervisorNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1SupervisorPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1SupervisorPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1SupervisorPhone' in table 'Applicants' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1SupervisorPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2Address1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2Address1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2Address1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2Address1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2Address2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2Address2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2Address2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2Address2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2City() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2CityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2City' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2CityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2State() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2StateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2State' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2StateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2ZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2ZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2ZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2ZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2Country() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2CountryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2Country' in table 'Applicants' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2CountryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2Phone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2PhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2Phone' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2PhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2Position() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2PositionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2Position' in table 'Applicants' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2PositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2MonthlyIncome() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2MonthlyIncomeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2MonthlyIncome' in table 'Applicants' is DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2MonthlyIncomeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2SupervisorName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2SupervisorNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2SupervisorName' in table 'Applicants' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2SupervisorNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer2SupervisorPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer2SupervisorPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer2SupervisorPhone' in table 'Applicants' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer2SupervisorPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployer() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployer' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerAddress1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerAddress1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerAddress1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerAddress1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerAddress2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerAddress2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerAddress2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerCity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerCityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerState() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerState' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerStateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerZipCode' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerZipCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerCountry() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerCountryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerCountry' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerCountryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerPhone' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerPosition() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerPositionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerPosition' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerPositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerMonthlyIncome() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerMonthlyIncomeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerMonthlyIncome' in table 'Applicants' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerMonthlyIncomeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerSupervisorName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerSupervisorNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerSupervisorName' in table 'Applicants' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerSupervisorNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorEmployerSupervisorPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorEmployerSupervisorPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorEmployerSupervisorPhone' in table 'Applicants' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorEmployerSupervisorPhoneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BankName() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.BankNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BankName' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.BankNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property BankCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.BankCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BankCity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.BankCityColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
