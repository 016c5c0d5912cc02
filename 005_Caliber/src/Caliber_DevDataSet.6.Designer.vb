Option Strict Off
Option Explicit On

Partial Public Class Caliber_DevDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ApplicantsRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IDNumber2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.IDNumber2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDNumber2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.IDNumber2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IDSource1() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.IDSource1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDSource1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.IDSource1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IDSource2() As String
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.IDSource2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IDSource2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.IDSource2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EntryAffidavitSpouse() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EntryAffidavitSpouseColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntryAffidavitSpouse' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EntryAffidavitSpouseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EntryAffidavitParent() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EntryAffidavitParentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntryAffidavitParent' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EntryAffidavitParentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property EntryAffidavitChild() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.EntryAffidavitChildColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EntryAffidavitChild' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.EntryAffidavitChildColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SingleFamily() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SingleFamilyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SingleFamily' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SingleFamilyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Townhome() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.TownhomeColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Townhome' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.TownhomeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Duplex() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.DuplexColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Duplex' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.DuplexColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Apartment() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.ApartmentColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Apartment' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.ApartmentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Condo() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CondoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Condo' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CondoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Transient() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.TransientColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Transient' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.TransientColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Studio() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.StudioColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Studio' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.StudioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bedrooms1() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bedrooms1Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bedrooms1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bedrooms1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bedrooms2() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bedrooms2Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bedrooms2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bedrooms2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bedrooms3() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bedrooms3Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bedrooms3' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bedrooms3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bedrooms4() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bedrooms4Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bedrooms4' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bedrooms4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bathrooms1() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bathrooms1Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bathrooms1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bathrooms1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bathrooms1andHalf() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bathrooms1andHalfColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bathrooms1andHalf' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bathrooms1andHalfColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bathrooms2() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bathrooms2Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bathrooms2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bathrooms2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Bathrooms3() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Bathrooms3Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bathrooms3' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Bathrooms3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property YardFront() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.YardFrontColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'YardFront' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.YardFrontColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property YardBack() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.YardBackColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'YardBack' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.YardBackColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property YardFenced() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.YardFencedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'YardFenced' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.YardFencedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Parking1() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Parking1Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Parking1' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Parking1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Parking2() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Parking2Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Parking2' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Parking2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Parking3() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.Parking3Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Parking3' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.Parking3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ParkingTypeGarage() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.ParkingTypeGarageColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ParkingTypeGarage' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.ParkingTypeGarageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ParkingTypeCarport() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.ParkingTypeCarportColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ParkingTypeCarport' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.ParkingTypeCarportColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PoolPrivate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PoolPrivateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoolPrivate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PoolPrivateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PoolCommunity() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PoolCommunityColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PoolCommunity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PoolCommunityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SpaPrivate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SpaPrivateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SpaPrivate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SpaPrivateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SpaCommunity() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.SpaCommunityColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SpaCommunity' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.SpaCommunityColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Gym() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.GymColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Gym' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.GymColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentAddressMoveInDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentAddressMoveInDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentAddressMoveInDate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentAddressMoveInDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorAddressMoveInDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorAddressMoveInDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorAddressMoveInDate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorAddressMoveInDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property PriorAddressMoveOutDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.PriorAddressMoveOutDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PriorAddressMoveOutDate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.PriorAddressMoveOutDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CurrentEmployer1StartDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableApplicants.CurrentEmployer1StartDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CurrentEmployer1StartDate' in table 'Applicants' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableApplicants.CurrentEmployer1StartDateColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
