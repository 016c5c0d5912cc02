' Holds one import definition (source-sheet row options, insert and update choices, and a list of
' destination columns with their transforms) and converts it to and from an ImportProcess XML
' document. LoadProcess gets the XML either from an embedded resource (id -1) or from the bytes
' filled in by DT.DownloadObject, then passes the XmlDocument to its overload, which sets the
' fields and builds Column and Transform objects. SaveProcess and SaveProcessToFile build the same
' document through AppendNode. The first runs an INSERT or UPDATE on ImportDefinitions and then
' passes the bytes to DT.UploadObject; the second writes a file. ConfigureTableBasedOnOptions
' renames, trims and slices a DataTable using row options passed as arguments. Element names
' written by the save methods must match the Case labels in LoadProcess, or those values stay at
' their field defaults.
Imports System.IO
Imports System.Xml
Imports AlmeVo.xNullFunctions
Imports AlmeVo.TextFileIO
Imports AlmeVo.SharedFunctions
Imports AlmeVo.MiscFunctions
''' <summary>
''' All state lives in private fields that the serialization code reads and writes directly, so
''' setting a property and then saving is enough to persist it.
''' </summary>
Public Class ImportDefinition
    ''' <summary>
    ''' Written to and read back from the ProcessName element, and returned by ToString.
    ''' </summary>
    Private mName As String = ""
    Private mImportTypeID As Integer = 0 'only applicable to "old" imports, not imodules
    Private mImportType As Globals.ImportTypes = Globals.ImportTypes.StandardData
    ''' <summary>
    ''' Created lazily by the DestinationCols getter and by both save methods, so it can be Nothing
    ''' until one of them runs.
    ''' </summary>
    Private mDestCols As System.Collections.ArrayList
    ''' <summary>
    ''' SaveProcess clears this after a successful database save. Nothing in this class sets it to
    ''' True; SaveProcessToFile leaves it unchanged.
    ''' </summary>
    Private bChanged As Boolean = False
    ''' <summary>
    ''' Becomes True only when the XmlDocument overload of LoadProcess finishes without an
    ''' exception.
    ''' </summary>
    Private mLoaded As Boolean = False

    Private mExcelPath As String = ""

    ''' <summary>
    ''' Unlike its neighbours, this has no initializer, so it starts as the Boolean default False.
    ''' </summary>
    Private mChkImportAll As Boolean
    Private mChkImportSpecific As Boolean = False
    Private mChkIncludesHeader As Boolean = False
    Private mChkIgnoreLastRows As Boolean = False

    ''' <summary>
    ''' The ND row fields are 1-based row numbers, and mNDIgnoreLastRowCount is a count of rows.
    ''' They are stored and serialized here but applied only when a caller passes them to
    ''' ConfigureTableBasedOnOptions.
    ''' </summary>
    Private mNDEndingRow As Integer = 1
    Private mNDHeaderRow As Integer = 1
    Private mNDFirstDataRow As Integer = 1
    Private mNDStartingRow As Integer = 1
    Private mNDIgnoreLastRowCount As Integer = 0
    Private mRDOAllowUpdate As Boolean = True
    Private mRDOInsertOnly As Boolean = False
    Private mRDOInsertAny As Boolean = False

    ''' <summary>
    ''' 0 or less makes SaveProcess insert a new row; -1 makes LoadProcess read the embedded
    ''' resource instead of stored bytes.
    ''' </summary>
    Private mImportDefinitionID As Integer = 0

    Private mClientID As Integer = 0
    Private mFYStartMonth As Integer = 0
    Private mYear As Integer = 0
    Private mBudgName As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The definition saved under importDefinitionId (LoadProcess reads it). Like Import(dc), it
    ''' makes core the module's gCore.
    ''' </summary>
    Public Sub New(core As DataCore.Core, importDefinitionId As Integer)
        ' Only the id is stored; nothing is read until LoadProcess is called.
        gCore = core
        mImportDefinitionID = importDefinitionId
    End Sub

    Property Year() As Integer
        Get
            Year = mYear
        End Get
        Set(ByVal Value As Integer)
            mYear = Value
        End Set
    End Property


    Property ClientID() As Integer
        Get
            ClientID = mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Property FYStartMonth() As Integer
        Get
            FYStartMonth = mFYStartMonth
        End Get
        Set(ByVal Value As Integer)
            mFYStartMonth = Value
        End Set
    End Property

    Property BudgName() As String
        Get
            BudgName = mBudgName
        End Get
        Set(ByVal Value As String)
            mBudgName = Value
        End Set
    End Property

    Property ImportDefinitionID() As Integer
        Get
            ImportDefinitionID = mImportDefinitionID
        End Get
        Set(ByVal Value As Integer)
            mImportDefinitionID = Value
        End Set
    End Property

    Property ImportDefinitionName() As String
        Get
            ImportDefinitionName = mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Property ImportTypeID() As Integer
        Get
            ImportTypeID = mImportTypeID
        End Get
        Set(ByVal Value As Integer)
            mImportTypeID = Value
        End Set
    End Property

    Property ImportTypeEnum() As Globals.ImportTypes
        Get
            ImportTypeEnum = mImportType
        End Get
        Set(ByVal Value As Globals.ImportTypes)
            mImportType = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter never returns Nothing, so LoadProcess can add columns through it without a null
    ''' check. Assigning Nothing through the setter is undone on the next get.
    ''' </summary>
    Property DestinationCols() As System.Collections.ArrayList
        Get
            If mDestCols Is Nothing Then mDestCols = New System.Collections.ArrayList
            DestinationCols = mDestCols
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mDestCols = Value
        End Set
    End Property

    Property Changed() As Boolean
        Get
            Changed = bChanged
        End Get
        Set(ByVal Value As Boolean)
            bChanged = Value
        End Set
    End Property

    Public Property ChkImportAll() As Boolean
        Get
            Return mChkImportAll
        End Get
        Set(ByVal value As Boolean)
            mChkImportAll = value
        End Set
    End Property

    Public Property ChkImportSpecific() As Boolean
        Get
            Return mChkImportSpecific
        End Get
        Set(ByVal value As Boolean)
            mChkImportSpecific = value
        End Set
    End Property

    Public Property ChkIncludesHeader() As Boolean
        Get
            Return mChkIncludesHeader
        End Get
        Set(ByVal value As Boolean)
            mChkIncludesHeader = value
        End Set
    End Property

    Public Property ExcelPath() As String
        Get
            Return mExcelPath
        End Get
        Set(ByVal value As String)
            mExcelPath = value
        End Set
    End Property

    Public Property NDEndingRow() As Integer
        Get
            Return mNDEndingRow
        End Get
        Set(ByVal value As Integer)
            mNDEndingRow = value
        End Set
    End Property

    Public Property NDHeaderRow() As Integer
        Get
            Return mNDHeaderRow
        End Get
        Set(ByVal value As Integer)
            mNDHeaderRow = value
        End Set
    End Property

    Public Property NDFirstDataRow() As Integer
        Get
            Return mNDFirstDataRow
        End Get
        Set(ByVal value As Integer)
            mNDFirstDataRow = value
        End Set
    End Property

    Public Property NDStartingRow() As Integer
        Get
            Return mNDStartingRow
        End Get
        Set(ByVal value As Integer)
            mNDStartingRow = value
        End Set
    End Property

    Public Property NDIgnoreLastRowCount() As Integer
        Get
            Return mNDIgnoreLastRowCount
        End Get
        Set(ByVal value As Integer)
            mNDIgnoreLastRowCount = value
        End Set
    End Property

    Public Property CHKIgnoreLastRows() As Boolean
        Get
            Return mChkIgnoreLastRows
        End Get
        Set(ByVal value As Boolean)
            mChkIgnoreLastRows = value
        End Set
    End Property

    Public Property RDOAllowUpdate() As Boolean
        Get
            Return mRDOAllowUpdate
        End Get
        Set(ByVal value As Boolean)
            mRDOAllowUpdate = value
        End Set
    End Property

    Public Property RDOInsertOnly() As Boolean
        Get
            Return mRDOInsertOnly
        End Get
        Set(ByVal value As Boolean)
            mRDOInsertOnly = value
        End Set
    End Property

    Public Property RDOInsertAny() As Boolean
        Get
            Return mRDOInsertAny
        End Get
        Set(ByVal value As Boolean)
            mRDOInsertAny = value
        End Set
    End Property

    ReadOnly Property Loaded() As Boolean
        Get
            Loaded = mLoaded
        End Get
    End Property

    ''' <summary>
    ''' Creates an element named NodeName under parNode and returns it, so callers can nest further
    ''' elements under container nodes such as Column or Transforms.
    ''' </summary>
    Private Function AppendNode(ByRef xDoc As XmlDocument, ByRef parNode As XmlNode, ByVal NodeName As String, ByVal val As Object) As XmlNode
        Dim xChild As XmlNode
        ' InnerXml parses its value as markup, so brackets are swapped for ___0 and ___1. For
        ' example, "a<b>" is stored as "a___0b___1". LoadProcess swaps these back only for
        ' OutputFormat and RegExExpression.
        If val.ToString.Contains("<") Or val.ToString.Contains(">") Then
            val = val.ToString.Replace("<", "___0").Replace(">", "___1")
        ElseIf val.ToString.Contains("&") Then
            val = val.ToString.Replace("&", "and")
        End If

        xChild = xDoc.CreateNode(XmlNodeType.Element, NodeName, "")
        ' For container elements, val is "", which leaves an empty element that later AppendNode
        ' calls fill.
        xChild.InnerXml = val
        parNode.AppendChild(xChild)
        Return xChild
    End Function

    ''' <summary>
    ''' t is passed ByRef because the slicing branches replace it with a new table. Callers must use
    ''' the variable after the call, not an earlier reference to the old table. The steps run in
    ''' order: rename from the header row, drop the rows before the first data row, then keep either
    ''' a specific range or everything except the last rows.
    ''' </summary>
    Public Sub ConfigureTableBasedOnOptions(ByVal bIncludesHeader As Boolean, ByVal ndHeaderRow As Integer, ByVal ndFirstDataRow As Integer, ByVal bImportSpecific As Boolean, ByVal ndStartingRow As Integer, ByVal ndEndingRow As Integer, ByVal bIgnoreLastRows As Boolean, ByVal ndIgnoreLast As Integer, ByRef t As DataTable)
        Try
            Dim xLine As Integer = 0
            Dim dr As DataRow
            ' The header row number counts from the top of the table as passed in, before any rows
            ' are dropped. For example, ndHeaderRow = 1 reads index 0.
            If bIncludesHeader Then
                xLine = 0
                xLine = ndHeaderRow
                ' A header row number of 0 or one past the last row makes this indexer throw, and
                ' the outer Catch then shows a message box and leaves t unsliced.
                dr = t.Rows(xLine - 1)
                For Each col As DataColumn In t.Columns
                    Try
                        ' Each column takes the text of the header cell in its own position, with
                        ' spaces turned into underscores. For example, "Unit Number" becomes
                        ' "Unit_Number". A rename that throws is skipped, and that column keeps
                        ' its old name.
                        col.ColumnName = sNull(dr.Item(t.Columns.IndexOf(col))).Replace(" ", "_")
                    Catch
                    End Try
                Next
            End If

            ' Deletes the first ndFirstDataRow-1 rows. For example, ndFirstDataRow = 3 deletes
            ' indexes 0 and 1, and ndFirstDataRow = 1 deletes nothing. The header row is among
            ' them when it comes before the first data row.
            For i As Integer = 0 To (ndFirstDataRow - 1) - 1
                t.Rows(i).Delete()
            Next
            ' Commits the deletions so that the indexes used by the slicing below count from the
            ' first data row.
            t.AcceptChanges()

            ' A specific range takes priority: when bImportSpecific is True, the ignore-last-rows
            ' options are not applied at all.
            If bImportSpecific Then
                ' Clone copies only the columns (schema), so rows are added back selectively. Each
                ' row is copied through its ItemArray because a DataRow cannot belong to two
                ' tables.
                Dim newT As DataTable = t.Clone
                ' The start and end are 1-based positions among the remaining rows. For example,
                ' start 2 and end 5 copy indexes 1 to 4. Positions past the end are skipped by the
                ' check below, and an end before the start copies nothing.
                For i As Integer = ndStartingRow - 1 To ndEndingRow - 1
                    If i < t.Rows.Count Then
                        newT.Rows.Add(t.Rows(i).ItemArray)
                    End If
                Next
                newT.TableName = t.TableName
                t = newT
            Else
                If bIgnoreLastRows Then
                    Dim newT As DataTable = t.Clone
                    ' Keeps the first Count-ndIgnoreLast rows. For example, 10 rows with
                    ' ndIgnoreLast = 2 gives a loop from 0 to 7, so 8 rows are kept. If
                    ' ndIgnoreLast is at least the row count, the loop does not run and the table
                    ' ends up empty.
                    For i As Integer = 0 To t.Rows.Count - (1 + ndIgnoreLast)
                        If i < t.Rows.Count Then
                            newT.Rows.Add(t.Rows(i).ItemArray)
                        End If
                    Next
                    newT.TableName = t.TableName
                    t = newT
                End If
            End If

        Catch ex As Exception
            ' Errors are reported to the user here, not returned. The caller cannot tell from the
            ' result whether the table was fully configured.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the XML for mImportDefinitionID and delegates parsing to the XmlDocument overload. The
    ''' result is False, with erMsg set, if fetching or loading fails.
    ''' </summary>
    Public Function LoadProcess(ByRef erMsg As String) As Boolean
        Try
            Dim xDoc As New XmlDocument
            Dim sData() As Byte = Nothing
            Dim bData As UnmanagedMemoryStream, mData As MemoryStream
            Dim i As Integer


            ' The id -1 is reserved for a definition shipped as a manifest resource in this
            ' assembly, and the database is not touched for it.
            If mImportDefinitionID = -1 Then
                bData = CType(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("DataImport.payleaseimport.xml"), UnmanagedMemoryStream)
                xDoc.Load(bData)
                bData.Close()
                bData = Nothing
            Else
                ' If this DT call returns False, the method returns at once, and erMsg carries
                ' whatever the call put there.
                If DT.DownloadObject(sData, "ImportDefinitions", "ImportDefinitionID", "DefinitionBlob", mImportDefinitionID, erMsg) = False Then Return False
                mData = New MemoryStream
                ' Copies the returned bytes into a MemoryStream one at a time. An empty array
                ' gives an empty stream, and xDoc.Load then throws and the method returns False.
                For i = 0 To sData.Length - 1
                    mData.WriteByte(CByte(sData(i)))
                Next
                ' The stream is rewound to the start before loading; without this, Load would
                ' start reading at the end of what was just written.
                mData.Position = 0
                xDoc.Load(mData)
                mData.Close()
                mData = Nothing
            End If

            ' Both sources end up here, so the parsing rules are the same for the resource and for
            ' stored definitions.
            Return LoadProcess(xDoc, erMsg)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a document whose root holds Properties and DestColumns children. Elements with any
    ''' other name, at either level, are ignored, and fields with no element keep their current
    ''' values. Columns are appended to DestinationCols without clearing it first, so calling this
    ''' twice on the same instance repeats every column.
    ''' </summary>
    Public Function LoadProcess(ByRef xDoc As XmlDocument, ByRef erMsg As String) As Boolean
        Try
            Dim xNode As XmlNode

            ' Only the root's direct children are examined, so the root element's own name is
            ' never checked.
            xNode = xDoc.DocumentElement
            For Each xNodeP As XmlNode In xNode.ChildNodes
                Select Case xNodeP.Name
                    Case "Properties"
                        For Each xNodeC As XmlNode In xNodeP.ChildNodes
                            Select Case xNodeC.Name
                                ' The Case labels are the element names that SaveProcess and
                                ' SaveProcessToFile write, several of which repeat the private
                                ' field names. Renaming a label or a written element on only one
                                ' side drops that value on load.
                                Case "ProcessName" : mName = sNull(xNodeC.InnerText)
                                Case "ExcelPath"
                                    mExcelPath = sNull(xNodeC.InnerText)
                                Case "ImportTypeID" : mImportTypeID = iNull(xNodeC.InnerText)
                                ' The stored integer is cast straight to the enum, so a number
                                ' with no matching member still loads as that raw value.
                                Case "ImportTypeEnum" : mImportType = CType(iNull(xNodeC.InnerText), Globals.ImportTypes)
                                Case "mChkImportAll" : mChkImportAll = bNull(xNodeC.InnerText)
                                Case "mChkImportSpecific" : mChkImportSpecific = bNull(xNodeC.InnerText)
                                Case "mChkIncludesHeader" : mChkIncludesHeader = bNull(xNodeC.InnerText)
                                Case "mChkIgnoreLastRows" : mChkIgnoreLastRows = bNull(xNodeC.InnerText)
                                Case "mNDEndingRow" : mNDEndingRow = iNull(xNodeC.InnerText)
                                Case "mNDHeaderRow" : mNDHeaderRow = iNull(xNodeC.InnerText)
                                Case "mNDFirstDataRow" : mNDFirstDataRow = iNull(xNodeC.InnerText)
                                Case "mNDStartingRow" : mNDStartingRow = iNull(xNodeC.InnerText)
                                Case "mNDIgnoreLastRowCount" : mNDIgnoreLastRowCount = iNull(xNodeC.InnerText)
                                Case "mRDOInsertOnly" : mRDOInsertOnly = bNull(xNodeC.InnerText)
                                Case "mRDOAllowUpdate" : mRDOAllowUpdate = bNull(xNodeC.InnerText)
                                Case "mRDOInsertAny" : mRDOInsertAny = bNull(xNodeC.InnerText)
                            End Select
                        Next
                    ' Each Column element becomes one Column object holding its source column
                    ' names and an ordered list of Transform objects. These are built in document
                    ' order, which is the order the save methods write them in.
                    Case "DestColumns"
                        Dim newCol As Column
                        Dim newTransform As Transform, newDCol As Column
                        For Each xNodeC As XmlNode In xNodeP.ChildNodes
                            Select Case xNodeC.Name
                                Case "Column"
                                    newCol = New Column
                                    For Each xNodeColP As XmlNode In xNodeC.ChildNodes
                                        Select Case xNodeColP.Name
                                            Case "ColumnName"
                                                newCol.SystemColName = sNull(xNodeColP.InnerText)
                                            Case "TransformCompleteOutput"
                                                newCol.TransformCompleteOutput = sNull(xNodeColP.InnerText)
                                            Case "SourceCols"
                                                ' A new Column is added for every child of
                                                ' SourceCols. Its SystemColName is set only when the
                                                ' child is named SourceColName, and from InnerXml
                                                ' rather than InnerText.
                                                For Each xNodeSourceColP As XmlNode In xNodeColP.ChildNodes
                                                    newDCol = New Column
                                                    Select Case xNodeSourceColP.Name
                                                        Case "SourceColName"
                                                            newDCol.SystemColName = sNull(xNodeSourceColP.InnerXml)
                                                    End Select
                                                    newCol.SourceCols.Add(newDCol)
                                                Next
                                            Case "Transforms"
                                                For Each xNodeTransformP As XmlNode In xNodeColP.ChildNodes
                                                    Select Case xNodeTransformP.Name
                                                        Case "Transform"
                                                            newTransform = New Transform
                                                            For Each xNodeTransformC As XmlNode In xNodeTransformP.ChildNodes
                                                                Select Case xNodeTransformC.Name
                                                                    Case "CharacterCount"
                                                                        newTransform.CharacterCount = iNull(xNodeTransformC.InnerText)
                                                                    Case "Delimiter"
                                                                        newTransform.Delimiter = sNull(xNodeTransformC.InnerText)
                                                                    Case "DestColName"
                                                                        newTransform.DestColName = sNull(xNodeTransformC.InnerText)
                                                                    Case "OutputFormat"
                                                                        ' OutputFormat and RegExExpression are the fields
                                                                        ' where the ___0 and ___1 bracket markers written by
                                                                        ' AppendNode are turned back into < and >.
                                                                        newTransform.OutputFormat = sNull(xNodeTransformC.InnerText.Replace("___0", "<").Replace("___1", ">"))
                                                                    Case "RegExExpression"
                                                                        newTransform.RegExExpression = sNull(xNodeTransformC.InnerText.Replace("___0", "<").Replace("___1", ">"))
                                                                    Case "SectionCount"
                                                                        newTransform.SectionCount = iNull(xNodeTransformC.InnerText)
                                                                    Case "SourceColName"
                                                                        newTransform.SourceColName = sNull(xNodeTransformC.InnerText)
                                                                    Case "StartIndex"
                                                                        newTransform.StartIndex = iNull(xNodeTransformC.InnerText)
                                                                    Case "TransformType"
                                                                        ' As with ImportTypeEnum, the integer is cast to
                                                                        ' TransformTypes without a range check.
                                                                        newTransform.TransformType = CType(iNull(xNodeTransformC.InnerText), Globals.TransformTypes)
                                                                    Case "UseSectionNumber"
                                                                        newTransform.UseSectionNumber = iNull(xNodeTransformC.InnerText)
                                                                    Case "MonthIndex"
                                                                        newTransform.MonthIndex = iNull(xNodeTransformC.InnerText)
                                                                    Case "DayIndex"
                                                                        newTransform.DayIndex = iNull(xNodeTransformC.InnerText)
                                                                    Case "YearIndex"
                                                                        newTransform.YearIndex = iNull(xNodeTransformC.InnerText)
                                                                    Case "FourDigitYear"
                                                                        newTransform.FourDigitYear = bNull(xNodeTransformC.InnerText)
                                                                    Case "DecimalPlaces"
                                                                        newTransform.DecimalPlaces = iNull(xNodeTransformC.InnerText)
                                                                    Case "InsertDecimals"
                                                                        newTransform.InsertDecimals = bNull(xNodeTransformC.InnerText)
                                                                End Select
                                                            Next
                                                            ' Each transform is added after all of its children
                                                            ' have been read, so the order of child elements
                                                            ' within a Transform does not matter.
                                                            newCol.DestinationTransforms.Add(newTransform)
                                                    End Select
                                                Next
                                        End Select
                                    Next
                                    ' Goes through the property rather than the field, so the list
                                    ' is created if it does not yet exist.
                                    Me.DestinationCols.Add(newCol)
                            End Select
                        Next
                End Select
            Next
            ' Reached only when the whole document was walked without an exception. On failure,
            ' any fields and columns already set are kept, but Loaded stays False.
            mLoaded = True
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the definition to the database in two steps: first the ImportDefinitions row (name,
    ''' and type on insert), then the serialized XML bytes for that row. It returns False at the
    ''' first step that fails.
    ''' </summary>
    Public Function SaveProcess(ByRef erMsg As String) As Boolean
        Try
            Dim sSQL As String = ""

            Dim xDoc As New XmlDocument
            ' The root name is not checked by LoadProcess, but it is kept the same as in
            ' SaveProcessToFile so the two outputs match.
            Dim xRoot As XmlElement = xDoc.CreateElement("ImportProcess")
            xDoc.AppendChild(xRoot)
            ' The declaration is inserted before the root because it must be the document's first
            ' node.
            xDoc.InsertBefore(xDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xDoc.DocumentElement)
            Dim xNodeParent As XmlNode

            ' The element names here must match the Case labels in the Properties branch of
            ' LoadProcess. Non-string values reach AppendNode boxed and are written as their
            ' ToString text.
            xNodeParent = xDoc.CreateNode(XmlNodeType.Element, "Properties", "")
            AppendNode(xDoc, xNodeParent, "ProcessName", mName)
            AppendNode(xDoc, xNodeParent, "ExcelPath", mExcelPath)
            AppendNode(xDoc, xNodeParent, "ImportTypeID", mImportTypeID)
            AppendNode(xDoc, xNodeParent, "ImportTypeEnum", mImportType)
            AppendNode(xDoc, xNodeParent, "mChkImportAll", mChkImportAll)
            AppendNode(xDoc, xNodeParent, "mChkImportSpecific", mChkImportSpecific)
            AppendNode(xDoc, xNodeParent, "mChkIncludesHeader", mChkIncludesHeader)
            AppendNode(xDoc, xNodeParent, "mChkIgnoreLastRows", mChkIgnoreLastRows)
            AppendNode(xDoc, xNodeParent, "mNDEndingRow", mNDEndingRow)
            AppendNode(xDoc, xNodeParent, "mNDHeaderRow", mNDHeaderRow)
            AppendNode(xDoc, xNodeParent, "mNDFirstDataRow", mNDFirstDataRow)
            AppendNode(xDoc, xNodeParent, "mNDStartingRow", mNDStartingRow)
            AppendNode(xDoc, xNodeParent, "mNDIgnoreLastRowCount", mNDIgnoreLastRowCount)
            AppendNode(xDoc, xNodeParent, "mRDOAllowUpdate", mRDOAllowUpdate)
            AppendNode(xDoc, xNodeParent, "mRDOInsertOnly", mRDOInsertOnly)
            AppendNode(xDoc, xNodeParent, "mRDOInsertAny", mRDOInsertAny)

            ' The Properties node is built in full before being attached, so the root's children
            ' are always Properties followed by DestColumns.
            xRoot.AppendChild(xNodeParent)

            xNodeParent = xDoc.CreateNode(XmlNodeType.Element, "DestColumns", "")
            ' Makes sure the loop below runs over an empty list instead of Nothing when no columns
            ' were ever added.
            If mDestCols Is Nothing Then mDestCols = New System.Collections.ArrayList
            Dim xNodeCol As XmlNode, xNodeTransP As XmlNode, xNodeTrans As XmlNode, xNodeSourceColP As XmlNode
            For Each newCol As Column In mDestCols
                ' Container elements are created with "" and then filled through the returned
                ' node.
                xNodeCol = AppendNode(xDoc, xNodeParent, "Column", "")
                AppendNode(xDoc, xNodeCol, "ColumnName", newCol.SystemColName)
                AppendNode(xDoc, xNodeCol, "TransformCompleteOutput", newCol.TransformCompleteOutput)
                xNodeSourceColP = AppendNode(xDoc, xNodeCol, "SourceCols", "")
                For Each sCol As Column In newCol.SourceCols
                    AppendNode(xDoc, xNodeSourceColP, "SourceColName", sCol.SystemColName)
                Next
                xNodeTransP = AppendNode(xDoc, xNodeCol, "Transforms", "")
                For Each newTran As Transform In newCol.DestinationTransforms
                    xNodeTrans = AppendNode(xDoc, xNodeTransP, "Transform", "")
                    AppendNode(xDoc, xNodeTrans, "CharacterCount", newTran.CharacterCount)
                    AppendNode(xDoc, xNodeTrans, "Delimiter", newTran.Delimiter)
                    ' Transforms store their column links as objects here, but LoadProcess reads
                    ' them back only as DestColName and SourceColName strings. A missing link is
                    ' written as an empty element so that the element is still present.
                    If newTran.DestCol IsNot Nothing Then
                        AppendNode(xDoc, xNodeTrans, "DestColName", newTran.DestCol.SystemColName)
                    Else
                        AppendNode(xDoc, xNodeTrans, "DestColName", "")
                    End If
                    AppendNode(xDoc, xNodeTrans, "OutputFormat", newTran.OutputFormat)
                    AppendNode(xDoc, xNodeTrans, "RegExExpression", newTran.RegExExpression)
                    AppendNode(xDoc, xNodeTrans, "SectionCount", newTran.SectionCount)
                    If newTran.SourceCol IsNot Nothing Then
                        AppendNode(xDoc, xNodeTrans, "SourceColName", newTran.SourceCol.SystemColName)
                    Else
                        AppendNode(xDoc, xNodeTrans, "SourceColName", "")
                    End If
                    AppendNode(xDoc, xNodeTrans, "StartIndex", newTran.StartIndex)
                    AppendNode(xDoc, xNodeTrans, "TransformType", newTran.TransformType)
                    AppendNode(xDoc, xNodeTrans, "UseSectionNumber", newTran.UseSectionNumber)

                    AppendNode(xDoc, xNodeTrans, "MonthIndex", newTran.MonthIndex)
                    AppendNode(xDoc, xNodeTrans, "DayIndex", newTran.DayIndex)
                    AppendNode(xDoc, xNodeTrans, "YearIndex", newTran.YearIndex)
                    AppendNode(xDoc, xNodeTrans, "FourDigitYear", newTran.FourDigitYear)

                    AppendNode(xDoc, xNodeTrans, "InsertDecimals", newTran.InsertDecimals)
                    AppendNode(xDoc, xNodeTrans, "DecimalPlaces", newTran.DecimalPlaces)


                Next

            Next

            xRoot.AppendChild(xNodeParent)

            ' The XML is written to a MemoryStream and then copied into a Byte array, which is the
            ' form passed to DT.UploadObject.
            Dim sData() As Byte
            Dim mData As New MemoryStream
            xDoc.Save(mData)
            ' ReDim takes an upper bound, so Length-1 gives an array of exactly Length bytes. For
            ' example, a 120-byte stream gives indexes 0 to 119.
            ReDim sData(mData.Length - 1)
            mData.Position = 0
            For i As Integer = 0 To mData.Length - 1
                Try
                    sData(i) = CByte(mData.ReadByte)
                Catch ex As Exception
                End Try
            Next

            ' Ids of 0 and -1 both take the INSERT path, so saving a definition loaded from the
            ' embedded resource creates a new row, and only DefinitionName and ImportTypeEnum are
            ' set there. The blob upload below keys on mImportDefinitionID, so this branch must
            ' leave it holding the new row's id.
            If mImportDefinitionID <= 0 Then
                sSQL = "INSERT INTO ImportDefinitions (DefinitionName,ImportTypeEnum) VALUES (" & sNull(mName, 1) & "," & iNull(mImportType, 1) & ")"
                If DT.InsertUnique(sSQL, erMsg, mImportDefinitionID) = False Then Return False
            Else
                ' The UPDATE changes only the name and LastModified. The type enum is not
                ' rewritten for an existing row, although it is still stored in the XML.
                sSQL = "UPDATE ImportDefinitions SET DefinitionName = " & sNull(mName, 1) & ",LastModified = GetDate() WHERE ImportDefinitionID = " & iNull(mImportDefinitionID, 1)
                If DT.Update(sSQL, erMsg) = False Then Return False
            End If
            ' The row must already exist before its blob is uploaded, which is why this step comes
            ' after the INSERT or UPDATE.
            If DT.UploadObject(sData, "ImportDefinitions", "ImportDefinitionID", "DefinitionBlob", mImportDefinitionID, erMsg) = False Then Return False

            ' Cleared only after both database steps have succeeded, so a failed save leaves the
            ' flag as it was.
            bChanged = False

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the same ImportProcess document as SaveProcess and writes it to filename, without
    ''' touching the database, mImportDefinitionID or the Changed flag.
    ''' </summary>
    Public Function SaveProcessToFile(ByVal filename As String, ByRef erMsg As String) As Boolean
        Try
            Dim xDoc As New XmlDocument
            Dim xRoot As XmlElement = xDoc.CreateElement("ImportProcess")
            xDoc.AppendChild(xRoot)
            xDoc.InsertBefore(xDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xDoc.DocumentElement)
            Dim xNodeParent As XmlNode

            xNodeParent = xDoc.CreateNode(XmlNodeType.Element, "Properties", "")
            AppendNode(xDoc, xNodeParent, "ProcessName", mName)
            AppendNode(xDoc, xNodeParent, "ExcelPath", mExcelPath)
            AppendNode(xDoc, xNodeParent, "ImportTypeID", mImportTypeID)
            AppendNode(xDoc, xNodeParent, "ImportTypeEnum", mImportType)
            AppendNode(xDoc, xNodeParent, "mChkImportAll", mChkImportAll)
            AppendNode(xDoc, xNodeParent, "mChkImportSpecific", mChkImportSpecific)
            AppendNode(xDoc, xNodeParent, "mChkIncludesHeader", mChkIncludesHeader)
            AppendNode(xDoc, xNodeParent, "mChkIgnoreLastRows", mChkIgnoreLastRows)
            AppendNode(xDoc, xNodeParent, "mNDEndingRow", mNDEndingRow)
            AppendNode(xDoc, xNodeParent, "mNDHeaderRow", mNDHeaderRow)
            AppendNode(xDoc, xNodeParent, "mNDFirstDataRow", mNDFirstDataRow)
            AppendNode(xDoc, xNodeParent, "mNDStartingRow", mNDStartingRow)
            AppendNode(xDoc, xNodeParent, "mNDIgnoreLastRowCount", mNDIgnoreLastRowCount)
            AppendNode(xDoc, xNodeParent, "mRDOAllowUpdate", mRDOAllowUpdate)
            AppendNode(xDoc, xNodeParent, "mRDOInsertOnly", mRDOInsertOnly)
            AppendNode(xDoc, xNodeParent, "mRDOInsertAny", mRDOInsertAny)

            xRoot.AppendChild(xNodeParent)

            xNodeParent = xDoc.CreateNode(XmlNodeType.Element, "DestColumns", "")
            If mDestCols Is Nothing Then mDestCols = New System.Collections.ArrayList
            Dim xNodeCol As XmlNode, xNodeTransP As XmlNode, xNodeTrans As XmlNode, xNodeSourceColP As XmlNode
            For Each newCol As Column In mDestCols
                xNodeCol = AppendNode(xDoc, xNodeParent, "Column", "")
                AppendNode(xDoc, xNodeCol, "ColumnName", newCol.SystemColName)
                AppendNode(xDoc, xNodeCol, "TransformCompleteOutput", newCol.TransformCompleteOutput)
                xNodeSourceColP = AppendNode(xDoc, xNodeCol, "SourceCols", "")
                For Each sCol As Column In newCol.SourceCols
                    AppendNode(xDoc, xNodeSourceColP, "SourceColName", sCol.SystemColName)
                Next
                xNodeTransP = AppendNode(xDoc, xNodeCol, "Transforms", "")
                For Each newTran As Transform In newCol.DestinationTransforms
                    xNodeTrans = AppendNode(xDoc, xNodeTransP, "Transform", "")
                    AppendNode(xDoc, xNodeTrans, "CharacterCount", newTran.CharacterCount)
                    AppendNode(xDoc, xNodeTrans, "Delimiter", newTran.Delimiter)
                    If newTran.DestCol IsNot Nothing Then
                        AppendNode(xDoc, xNodeTrans, "DestColName", newTran.DestCol.SystemColName)
                    Else
                        AppendNode(xDoc, xNodeTrans, "DestColName", "")
                    End If
                    AppendNode(xDoc, xNodeTrans, "OutputFormat", newTran.OutputFormat)
                    AppendNode(xDoc, xNodeTrans, "RegExExpression", newTran.RegExExpression)
                    AppendNode(xDoc, xNodeTrans, "SectionCount", newTran.SectionCount)
                    If newTran.SourceCol IsNot Nothing Then
                        AppendNode(xDoc, xNodeTrans, "SourceColName", newTran.SourceCol.SystemColName)
                    Else
                        AppendNode(xDoc, xNodeTrans, "SourceColName", "")
                    End If
                    AppendNode(xDoc, xNodeTrans, "StartIndex", newTran.StartIndex)
                    AppendNode(xDoc, xNodeTrans, "TransformType", newTran.TransformType)
                    AppendNode(xDoc, xNodeTrans, "UseSectionNumber", newTran.UseSectionNumber)

                    AppendNode(xDoc, xNodeTrans, "MonthIndex", newTran.MonthIndex)
                    AppendNode(xDoc, xNodeTrans, "DayIndex", newTran.DayIndex)
                    AppendNode(xDoc, xNodeTrans, "YearIndex", newTran.YearIndex)
                    AppendNode(xDoc, xNodeTrans, "FourDigitYear", newTran.FourDigitYear)

                    AppendNode(xDoc, xNodeTrans, "InsertDecimals", newTran.InsertDecimals)
                    AppendNode(xDoc, xNodeTrans, "DecimalPlaces", newTran.DecimalPlaces)


                Next

            Next

            xRoot.AppendChild(xNodeParent)

            ' XmlDocument.Save with a path creates the file or overwrites an existing one. A
            ' failure such as an invalid path is caught below and returned through erMsg.
            xDoc.Save(filename)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        ' True is returned only after the Try block has finished, which happens only when Save did
        ' not throw.
        Return True
    End Function

    ''' <summary>
    ''' Returns the definition name, so an instance shows by that name wherever it is converted to
    ''' text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function
End Class
