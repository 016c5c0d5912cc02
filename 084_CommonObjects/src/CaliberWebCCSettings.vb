' Holds one client and group's on/off switches for web features, plus a nested invoice settings
' object, and writes them back through a stored procedure. The DataRow constructor reads the flags
' and builds the invoice settings from the same row only when invoices are enabled. Save gets a
' positional parameter array from LoadDBParams that flattens the flags, the invoice settings, the
' current user's RefID and an output key. It runs SaveCWContactGroupSetting through Globals.DT and
' then takes the key from the last parameter. Errors are returned through eMsg rather than shown.
Imports AlmeVo

Public Class CaliberWebCCSettings
   Private mSettingID As Integer
   Private mClientID As Integer
   Private mGroupID As Integer
   Private mCCCompliance As Boolean
   Private mCCDelinquency As Boolean
   Private mCCArchitectural As Boolean
   Private mCCDocuments As Boolean
   Private mCCInvoices As Boolean
   Private mCCMaintenance As Boolean
   ''' <summary>
   ''' New instances start with notifications on, and every other flag starts False. The row
   ''' constructor overwrites this with the stored value.
   ''' </summary>
   Private mCCNotifications As Boolean = True
   Private mCCServiceRequest As Boolean
   Private mCCProfile As Boolean
   Private mCCWebLinks As Boolean
   ''' <summary>
   ''' Neither constructor leaves this Nothing, so LoadDBParams reads its members without a check.
   ''' If Nothing is assigned through the property, that read throws and LoadDBParams's Catch turns
   ''' it into a False result.
   ''' </summary>
   Private mCaliberWebInvoiceSettings As New CaliberWebInvoiceSettings

   Public Property SettingID() As Integer
      Get
         Return mSettingID
      End Get
      Set(ByVal value As Integer)
         mSettingID = value
      End Set
   End Property
   Public Property ClientID() As Integer
      Get
         Return mClientID
      End Get
      Set(ByVal value As Integer)
         mClientID = value
      End Set
   End Property

   Public Property GroupID() As Integer
      Get
         Return mGroupID
      End Get
      Set(ByVal value As Integer)
         mGroupID = value
      End Set
   End Property


   Public Property CCCompliance() As Boolean
      Get
         Return mCCCompliance
      End Get
      Set(ByVal value As Boolean)
         mCCCompliance = value
      End Set
   End Property
   Public Property CCDelinquency() As Boolean
      Get
         Return mCCDelinquency
      End Get
      Set(ByVal value As Boolean)
         mCCDelinquency = value
      End Set
   End Property
   Public Property CCArchitectural() As Boolean
      Get
         Return mCCArchitectural
      End Get
      Set(ByVal value As Boolean)
         mCCArchitectural = value
      End Set
   End Property
   Public Property CCDocuments() As Boolean
      Get
         Return mCCDocuments
      End Get
      Set(ByVal value As Boolean)
         mCCDocuments = value
      End Set
   End Property
   Public Property CCInvoices() As Boolean
      Get
         Return mCCInvoices
      End Get
      Set(ByVal value As Boolean)
         mCCInvoices = value
      End Set
   End Property
   Public Property CCMaintenance() As Boolean
      Get
         Return mCCMaintenance
      End Get
      Set(ByVal value As Boolean)
         mCCMaintenance = value
      End Set
   End Property
   Public Property CCNotifications() As Boolean
      Get
         Return mCCNotifications
      End Get
      Set(ByVal value As Boolean)
         mCCNotifications = value
      End Set
   End Property


   Public Property CCServiceRequest() As Boolean
      Get
         Return mCCServiceRequest
      End Get
      Set(ByVal value As Boolean)
         mCCServiceRequest = value
      End Set
   End Property
   Public Property CCProfile() As Boolean
      Get
         Return mCCProfile
      End Get
      Set(ByVal value As Boolean)
         mCCProfile = value
      End Set
   End Property
   Public Property CCWebLinks() As Boolean
      Get
         Return mCCWebLinks
      End Get
      Set(ByVal value As Boolean)
         mCCWebLinks = value
      End Set
   End Property

   Public Property CaliberWebInvoiceSettings() As CaliberWebInvoiceSettings
      Get
         Return mCaliberWebInvoiceSettings
      End Get
      Set(ByVal value As CaliberWebInvoiceSettings)
         mCaliberWebInvoiceSettings = value
      End Set
   End Property

   Public Sub New()
      mCaliberWebInvoiceSettings = New CaliberWebInvoiceSettings
   End Sub

   ''' <summary>
   ''' The row must contain every column named here, because the DataRow indexer throws on a missing
   ''' column.
   ''' </summary>
   Public Sub New(dr As DataRow)
      mSettingID = xNullFunctions.iNull(dr("SettingID"), 0, True)
      mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
      mGroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)

      mCCCompliance = xNullFunctions.bNull(dr("CCCompliance"), 0, True)
      mCCDelinquency = xNullFunctions.bNull(dr("CCDelinquency"), 0, True)
      mCCDocuments = xNullFunctions.bNull(dr("CCDocuments"), 0, True)

      mCCInvoices = xNullFunctions.bNull(dr("CCInvoices"), 0, True)
      ' When invoices are off, the invoice columns in the row are ignored and a default invoice
      ' settings object is used. A later Save writes those defaults: with CCInvoices False and
      ' PaidPastDays 30 in the row, the default object's value is saved instead of 30.
      If mCCInvoices Then
         mCaliberWebInvoiceSettings = New CaliberWebInvoiceSettings(dr)
      Else
         mCaliberWebInvoiceSettings = New CaliberWebInvoiceSettings
      End If

      mCCMaintenance = xNullFunctions.bNull(dr("CCMaintenance"), 0, True)
      mCCNotifications = xNullFunctions.bNull(dr("CCNotifications"), 0, True)
      mCCArchitectural = xNullFunctions.bNull(dr("CCArchitectural"), 0, True)
      mCCServiceRequest = xNullFunctions.bNull(dr("CCServiceRequest"), 0, True)
      mCCProfile = xNullFunctions.bNull(dr("CCProfile"), 0, True)
      mCCWebLinks = xNullFunctions.bNull(dr("CCWebLinks"), 0, True)
   End Sub

   ''' <summary>
   ''' If building any parameter throws, this returns False with the exception text in ermsg and
   ''' leaves prms as it was (Nothing when called from Save). OleDb binds by position, so this order
   ''' has to match the procedure's parameters.
   ''' </summary>
   Private Function LoadDBParams(ByRef prms() As OleDb.OleDbParameter, ByRef ermsg As String) As Boolean
      Try
         Dim listParams As New ArrayList

         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSettingID, "@SettingID", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0))

         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCCompliance, "@CCCompliance", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCDelinquency, "@CCDelinquency", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCArchitectural, "@CCArchitectural", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCDocuments, "@CCDocuments", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCInvoices, "@CCInvoices", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCMaintenance, "@CCMaintenance", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCNotifications, "@CCNotifications", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCServiceRequest, "@CCServiceRequest", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCProfile, "@CCProfile", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCWebLinks, "@CCWebLinks", ParameterDirection.Input, 0))


         ' The invoice values are sent whether or not CCInvoices is set, in the same call rather
         ' than a separate save.
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ViewAllInvoices, "@ViewAllInvoices", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.ViewInvoiceStatus, "@ViewInvoiceStatus", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.CurrentPastDays, "@CurrentPastDays", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.PaidPastDays, "@PaidPastDays", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.RejectedPastDays, "@RejectedPastDays", ParameterDirection.Input, 0))
         ' The properties ProvideCheckImage1 and ProvideStubImage1 feed the parameters named
         ' without the suffix.
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ProvideCheckImage1, "@ProvideCheckImage", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ProvideStubImage1, "@ProvideStubImage", ParameterDirection.Input, 0))

         ' @NewID must stay last because Save reads the final element of the array.
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
         listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

         prms = DirectCast(listParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
      Catch ex As Exception
         ermsg = ex.Message
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' No message box is shown here. A failure in parameter building or in the procedure call, or an
   ''' exception, ends with False and its text in eMsg.
   ''' </summary>
   Public Function Save(ByRef eMsg As String) As Boolean

      Dim prms() As OleDb.OleDbParameter = Nothing

      Try

         If Not LoadDBParams(prms, eMsg) Then
            Return False
         End If

         ' The brackets quote the procedure name as a single identifier.
         If Not Globals.DT.ExecuteSP("[SaveCWContactGroupSetting]", prms, eMsg) Then
            Return False
         End If

         ' mSettingID is replaced by @NewID on every successful save, not only for new records.
         ' For example, a new setting with ID 0 whose procedure returns 41 becomes 41.
         mSettingID = xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)

      Catch ex As Exception
         eMsg = ex.Message
         Return False
      End Try

      Return True
   End Function

End Class
