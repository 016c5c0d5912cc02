' Holds the employees assigned to one referenced object (identified by an object type and an ID),
' with one slot for each of seven roles. Construction creates all seven role elements. When the ID
' is positive, it reads the live rows from EmployeeAssignments and sets each matching element's
' EmployeeID. Setting EmployeeID makes the element run LoadEmployee and fill its contact fields,
' so each assigned role costs one more query. Save writes every role back through
' SaveEmployeeAssignment, and Copy builds a second set for another object that carries over the
' same employees.
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports SharedObjects
Imports AlmeVo

Public Class EmployeeAssignmentsToObject
#Region " Declarations "

#Region " Enumerations "

    ''' <summary>
    ''' The numeric values are what the AssignmentType column holds and what LoadEmployees switches
    ''' on, so renumbering a member would map stored rows to the wrong role.
    ''' </summary>
    Public Enum AssignmentTypes
        Manager = 0
        ManagerAssistant = 1
        ARContact = 2
        APContact = 3
        DelinquencyContact = 4
        ArchitecturalContact = 5
        Inspector = 6
    End Enum

#End Region
#Region " Objects "

    ''' <summary>
    ''' One role slot: which role it is, which object it belongs to, the employee filling it, and a
    ''' cached copy of that employee's contact details.
    ''' </summary>
    Public Class EmployeeAssignmentsElement
        ' private member variables
        Private mID As Integer
        Private mEmployeeID As Integer
        Private mAssignmentType As AssignmentTypes
        Private mRefType As AlmeVo.Enums.ObjectTypes
        Private mRefID As Integer
        Private mEmployeeName As String
        Private mEmployeePhone As String
        Private mEmployeeFax As String
        Private mEmployeeEmail As String
        Private mEmployeeTitle As String
        Private mEmployeeAddress1 As String
        Private mEmployeeAddress2 As String
        Private mEmployeeCity As String
        Private mEmployeeState As String
        Private mEmployeeZip As String
        Private mEmployeeCountry As String
        ''' <summary>
        ''' LoadEmployeeProperties never touches this field, so it keeps whatever a caller assigns,
        ''' even after EmployeeID changes.
        ''' </summary>
        Private mEmployeeSignature As System.Drawing.Bitmap
#Region " Properties "

        Public Property ID() As Integer
            Get
                Return mID
            End Get

            Set(value As Integer)
                mID = value
            End Set
        End Property


        ''' <summary>
        ''' The contact fields start as Nothing and stay that way until EmployeeID is first set.
        ''' After that they are either loaded or cleared to empty strings.
        ''' </summary>
        Public Property EmployeeID() As Integer
            Get
                Return mEmployeeID
            End Get

            Set(ByVal Value As Integer)
                mEmployeeID = Value
                ' This runs on every assignment, even when the value is unchanged, so each set
                ' costs a database round trip and replaces any contact fields edited by hand.
                LoadEmployeeProperties(mEmployeeID)
            End Set
        End Property


        Public Property AssignmentType() As AssignmentTypes
            Get
                Return mAssignmentType
            End Get

            Set(ByVal Value As AssignmentTypes)
                mAssignmentType = Value
            End Set
        End Property


        Public Property RefType() As AlmeVo.Enums.ObjectTypes
            Get
                Return mRefType
            End Get

            Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
                mRefType = Value
            End Set
        End Property


        Public Property RefID() As Integer
            Get
                Return mRefID
            End Get

            Set(ByVal Value As Integer)
                mRefID = Value
            End Set
        End Property


        Public Property EmployeeName() As String
            Get
                Return mEmployeeName
            End Get

            Set(ByVal Value As String)
                mEmployeeName = Value
            End Set
        End Property


        Public Property EmployeePhone() As String
            Get
                Return mEmployeePhone
            End Get

            Set(ByVal Value As String)
                mEmployeePhone = Value
            End Set
        End Property


        Public Property EmployeeFax() As String
            Get
                Return mEmployeeFax
            End Get

            Set(ByVal Value As String)
                mEmployeeFax = Value
            End Set
        End Property


        Public Property EmployeeEmail() As String
            Get
                Return mEmployeeEmail
            End Get

            Set(ByVal Value As String)
                mEmployeeEmail = Value
            End Set
        End Property


        Public Property EmployeeTitle() As String
            Get
                Return mEmployeeTitle
            End Get

            Set(ByVal Value As String)
                mEmployeeTitle = Value
            End Set
        End Property


        Public Property EmployeeAddress1() As String
            Get
                Return mEmployeeAddress1
            End Get

            Set(ByVal Value As String)
                mEmployeeAddress1 = Value
            End Set
        End Property


        Public Property EmployeeAddress2() As String
            Get
                Return mEmployeeAddress2
            End Get

            Set(ByVal Value As String)
                mEmployeeAddress2 = Value
            End Set
        End Property


        Public Property EmployeeCity() As String
            Get
                Return mEmployeeCity
            End Get

            Set(ByVal Value As String)
                mEmployeeCity = Value
            End Set
        End Property


        Public Property EmployeeState() As String
            Get
                Return mEmployeeState
            End Get

            Set(ByVal Value As String)
                mEmployeeState = Value
            End Set
        End Property


        Public Property EmployeeZip() As String
            Get
                Return mEmployeeZip
            End Get

            Set(ByVal Value As String)
                mEmployeeZip = Value
            End Set
        End Property


        Public Property EmployeeCountry() As String
            Get
                Return mEmployeeCountry
            End Get

            Set(ByVal Value As String)
                mEmployeeCountry = Value
            End Set
        End Property


        Public Property EmployeeSignature() As System.Drawing.Bitmap
            Get
                Return mEmployeeSignature
            End Get

            Set(ByVal Value As System.Drawing.Bitmap)
                mEmployeeSignature = Value
            End Set
        End Property

#End Region
#Region " New Objects "

        Public Sub New()
        End Sub

#End Region


        ''' <summary>
        ''' Returns the built display name. This is Nothing before EmployeeID has ever been set, and
        ''' empty once it has been set to an ID that loads nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mEmployeeName
        End Function

#Region " Table Functions "

        ''' <summary>
        ''' Fills the contact fields from the first row that LoadEmployee returns for eID. In every
        ''' other case it blanks the same eleven fields, so stale details from a previous employee
        ''' never survive a change.
        ''' </summary>
        Private Sub LoadEmployeeProperties(ByVal eID As Integer)
            Dim tmpDS As New DataSet
            Dim tmpMsg As String = ""
            Dim tmpSQL As String = ""

            ' A zero or negative ID skips the query entirely and falls through to the clearing
            ' block.
            If eID > 0 Then
                tmpSQL = "EXEC LoadEmployee " & iNull(eID, 1, True)
                ' When the query succeeds but returns no rows, the loop body never runs and the
                ' contact fields are cleared below.
                If DT.SelectFill(tmpSQL, "Employees", tmpDS, tmpMsg) Then
                    ' Only the first row is used, because Exit Sub leaves as soon as it has been
                    ' copied.
                    For Each dRow As DataRow In tmpDS.Tables("Employees").Rows
                        mEmployeeAddress1 = sNull(dRow!Address1, 0, True)
                        mEmployeeAddress2 = sNull(dRow!Address2, 0, True)
                        mEmployeeCity = sNull(dRow!City, 0, True)
                        mEmployeeCountry = sNull(dRow!Country, 0, True)
                        mEmployeeEmail = sNull(dRow!Email, 0, True)
                        mEmployeeFax = sNull(dRow!Fax, 0, True)
                        ' Prefix and suffix each bring their own separating space only when
                        ' non-empty. For example, "Dr", "Ann", "Lee", "" gives "Dr Ann Lee", and
                        ' "", "Ann", "Lee", "Jr" gives "Ann Lee Jr". The space between first and
                        ' last name is always added.
                        mEmployeeName = IIf(sNull(dRow!Prefix, 0, True) <> "", sNull(dRow!Prefix, 0, True) & " ", "") & sNull(dRow!FirstName, 0, True) & " " & sNull(dRow!LastName, 0, True) & IIf(sNull(dRow!Suffix, 0, True) <> "", " " & sNull(dRow!Suffix, 0, True), "")
                        mEmployeePhone = sNull(dRow!Phone, 0, True)
                        mEmployeeState = sNull(dRow!State, 0, True)
                        mEmployeeTitle = sNull(dRow!Title, 0, True)
                        mEmployeeZip = sNull(dRow!Zip, 0, True)
                        ' Leaving here skips the clearing below. That clearing is reached only
                        ' when no row was copied.
                        Exit Sub
                    Next
                End If
            End If

            ' An ID of zero or less, a failed query or a query with no rows clears every field.
            mEmployeeAddress1 = ""
            mEmployeeAddress2 = ""
            mEmployeeCity = ""
            mEmployeeCountry = ""
            mEmployeeEmail = ""
            mEmployeeFax = ""
            mEmployeeName = ""
            mEmployeePhone = ""
            mEmployeeState = ""
            mEmployeeTitle = ""
            mEmployeeZip = ""
        End Sub

#End Region
    End Class

#End Region
#Region " Property Variables "

    ''' <summary>
    ''' The seven role slots. The constructor fills all of them, so after construction none is
    ''' Nothing unless a caller replaces it through a setter.
    ''' </summary>
    Private mManager As EmployeeAssignmentsElement
    Private mManagerAssistant As EmployeeAssignmentsElement
    Private mARContact As EmployeeAssignmentsElement
    Private mAPContact As EmployeeAssignmentsElement
    Private mDelinquencyContact As EmployeeAssignmentsElement
    Private mArchitecturalContact As EmployeeAssignmentsElement
    Private mInspector As EmployeeAssignmentsElement

#Region " Properties "

    Public Property Manager() As EmployeeAssignmentsElement
        Get
            Return mManager
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mManager = Value
        End Set
    End Property


    Public Property ManagerAssistant() As EmployeeAssignmentsElement
        Get
            Return mManagerAssistant
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mManagerAssistant = Value
        End Set
    End Property


    Public Property ARContact() As EmployeeAssignmentsElement
        Get
            Return mARContact
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mARContact = Value
        End Set
    End Property


    Public Property APContact() As EmployeeAssignmentsElement
        Get
            Return mAPContact
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mAPContact = Value
        End Set
    End Property


    Public Property DelinquencyContact() As EmployeeAssignmentsElement
        Get
            Return mDelinquencyContact
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mDelinquencyContact = Value
        End Set
    End Property


    Public Property ArchitecturalContact() As EmployeeAssignmentsElement
        Get
            Return mArchitecturalContact
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mArchitecturalContact = Value
        End Set
    End Property


    Public Property Inspector() As EmployeeAssignmentsElement
        Get
            Return mInspector
        End Get

        Set(ByVal Value As EmployeeAssignmentsElement)
            mInspector = Value
        End Set
    End Property

#End Region
#End Region
#End Region
#Region " Construction "

    ''' <summary>
    ''' Every role element gets the same rType and rID, whether or not any assignment exists yet.
    ''' With rID of zero or less, nothing is read, and each role keeps EmployeeID 0 with contact
    ''' fields still Nothing.
    ''' </summary>
    Public Sub New(ByVal rType As AlmeVo.Enums.ObjectTypes, ByVal rID As Integer)
        mManager = New EmployeeAssignmentsElement
        With mManager
            .AssignmentType = AssignmentTypes.Manager
            .RefType = rType
            .RefID = rID
        End With

        mManagerAssistant = New EmployeeAssignmentsElement
        With mManagerAssistant
            .AssignmentType = AssignmentTypes.ManagerAssistant
            .RefType = rType
            .RefID = rID
        End With

        mARContact = New EmployeeAssignmentsElement
        With mARContact
            .AssignmentType = AssignmentTypes.ARContact
            .RefType = rType
            .RefID = rID
        End With

        mAPContact = New EmployeeAssignmentsElement
        With mAPContact
            .AssignmentType = AssignmentTypes.APContact
            .RefType = rType
            .RefID = rID
        End With

        mDelinquencyContact = New EmployeeAssignmentsElement
        With mDelinquencyContact
            .AssignmentType = AssignmentTypes.DelinquencyContact
            .RefType = rType
            .RefID = rID
        End With

        mArchitecturalContact = New EmployeeAssignmentsElement
        With mArchitecturalContact
            .AssignmentType = AssignmentTypes.ArchitecturalContact
            .RefType = rType
            .RefID = rID
        End With

        mInspector = New EmployeeAssignmentsElement
        With mInspector
            .AssignmentType = AssignmentTypes.Inspector
            .RefType = rType
            .RefID = rID
        End With

        ' A non-positive rID stands for an object with no stored assignments, so the query is
        ' skipped.
        If rID > 0 Then
            LoadEmployees(rType, rID)
        End If
    End Sub

#End Region
#Region " Private Functions "

    ''' <summary>
    ''' Reads the undeleted assignment rows for the object and routes each row's EmployeeID to the
    ''' element of the matching role. Roles with no row keep their defaults.
    ''' </summary>
    Private Sub LoadEmployees(ByVal rType As AlmeVo.Enums.ObjectTypes, ByVal rID As Integer)
        Dim tmpDS As New DataSet
        Dim tmpMsg As String = ""
        Dim tmpSQL As String = ""

        tmpSQL = "SELECT EmployeeID, AssignmentType FROM EmployeeAssignments WHERE IsDeleted = 0 AND RefType = " & iNull(rType, 1, True) & " AND RefID = " & iNull(rID, 1, True)
        If DT.SelectFill(tmpSQL, "EA", tmpDS, tmpMsg) Then
            For Each dRow As DataRow In tmpDS.Tables("EA").Rows
                ' An AssignmentType outside 0 to 6 matches no case and the row is ignored. If two
                ' rows share a role, the later row overwrites the earlier one, and each row still
                ' triggers its own employee load.
                Select Case CType(CInt(iNull(dRow!AssignmentType, 0, True)), AssignmentTypes)
                    Case AssignmentTypes.Manager
                        ' Assigning through the EmployeeID property, not the field, is what pulls
                        ' in the employee's contact details.
                        mManager.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.ManagerAssistant
                        mManagerAssistant.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.ARContact
                        mARContact.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.APContact
                        mAPContact.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.DelinquencyContact
                        mDelinquencyContact.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.ArchitecturalContact
                        mArchitecturalContact.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                    Case AssignmentTypes.Inspector
                        mInspector.EmployeeID = iNull(dRow!EmployeeID, 0, True)
                End Select
            Next
        End If
    End Sub

#End Region
#Region " Public Functions "

    ''' <summary>
    ''' Uses the RefID argument instead of the elements' own RefID. A set constructed with rID 0 (so
    ''' nothing was loaded) can therefore be saved against the ID the record has since received.
    ''' </summary>
    Public Function Save(ByVal RefID As Integer, ByRef eMsg As String) As Boolean
        Dim tmpMsg As String = ""
        Dim tmpOK As Boolean = True

        ' Each role is saved on its own, so a failure on one role does not stop the remaining
        ' roles from being attempted. The first argument is the AssignmentTypes value for the role
        ' and must stay in step with the enumeration.
        SaveAssignment(0, mManager, RefID, tmpMsg, tmpOK)
        SaveAssignment(1, mManagerAssistant, RefID, tmpMsg, tmpOK)
        SaveAssignment(2, mARContact, RefID, tmpMsg, tmpOK)
        SaveAssignment(3, mAPContact, RefID, tmpMsg, tmpOK)
        SaveAssignment(4, mDelinquencyContact, RefID, tmpMsg, tmpOK)
        SaveAssignment(5, mArchitecturalContact, RefID, tmpMsg, tmpOK)
        SaveAssignment(6, mInspector, RefID, tmpMsg, tmpOK)

        ' Messages reported by the calls and exception messages are gathered in tmpMsg and reach
        ' the caller here. The result is True exactly when none of the seven calls threw or
        ' reported a failure.
        eMsg = tmpMsg

        ' Checking eMsg as well as tmpOK also turns an exception caught in SaveAssignment into a
        ' False result, because that path adds a message without clearing ok.
        Return tmpOK AndAlso eMsg = ""

    End Function

    ''' <summary>
    ''' Saves one role as assignment type kind and stores the returned ID on the element. A
    ''' failure the call reports clears ok; its message, or the message of an exception, is added
    ''' to msgs on a new line.
    ''' </summary>
    Private Sub SaveAssignment(ByVal kind As Integer, ByVal role As EmployeeAssignmentsElement, ByVal RefID As Integer, ByRef msgs As String, ByRef ok As Boolean)
        Dim eMsg As String = ""
        Try
            ' The record ID comes from the RefID parameter rather than the element, while the
            ' reference type comes from the element.
            Dim tmpSQL As String = "EXEC SaveEmployeeAssignment " & kind & ", " & iNull(role.RefType, 1, True) & ", " & iNull(RefID, 1, True) & ", " & iNull(role.ID, 1, True) & ", " & iNull(role.EmployeeID, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            ' A call that reports success but still returns a message is treated as a failure.
            ' When the call fails with an empty message, ok is cleared but msgs stays unchanged,
            ' so Save can return False with an empty eMsg.
            If Not DT.SelectScalarInteger(tmpSQL, role.ID, eMsg) OrElse eMsg <> "" Then
                ok = False
                ' A line break is inserted only when both the existing text and the new message
                ' are non-empty. For example, "A" plus "B" gives "A" & vbCrLf & "B", while "" plus
                ' "B" gives "B".
                msgs &= IIf(msgs = "" OrElse eMsg = "", "", vbCrLf) & eMsg
            End If
        Catch ex As Exception
            If msgs = "" Then
                msgs = ex.Message
            Else
                msgs &= vbCrLf & ex.Message
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a set for RefType and RefID and gives each of its roles this set's EmployeeID. The
    ''' new elements' IDs come from construction, and since LoadEmployees never sets ID, they are 0
    ''' unless changed.
    ''' </summary>
    Public Function Copy(ByVal RefType As AlmeVo.Enums.ObjectTypes, RefID As Integer) As EmployeeAssignmentsToObject
        ' With a positive RefID, the constructor first loads the target's own stored assignments.
        ' The lines below then overwrite every role, so the result reflects this set and not the
        ' target's stored employees.
        Dim t As New EmployeeAssignmentsToObject(RefType, RefID)
        ' Each of these assignments reloads that employee's contact details for the copy. Copying
        ' a role whose EmployeeID is 0 clears the copy's contact fields.
        t.Manager.EmployeeID = mManager.EmployeeID
        t.ManagerAssistant.EmployeeID = mManagerAssistant.EmployeeID
        t.ARContact.EmployeeID = mARContact.EmployeeID
        t.APContact.EmployeeID = mAPContact.EmployeeID
        t.DelinquencyContact.EmployeeID = mDelinquencyContact.EmployeeID
        t.ArchitecturalContact.EmployeeID = mArchitecturalContact.EmployeeID
        t.Inspector.EmployeeID = mInspector.EmployeeID
        Return t
    End Function

#End Region
End Class
