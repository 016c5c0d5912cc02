Partial Class BMDatePicker

    Friend WithEvents fProperties As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents imgList As DevExpress.Utils.ImageCollection

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BMDatePicker))
        Me.fProperties = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.imgList = New DevExpress.Utils.ImageCollection()
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fProperties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fProperties
        '
        Me.fProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.fProperties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.fProperties.Name = "fProperties"
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgList.Images.SetKeyName(0, "Untitled1.png")
        Me.imgList.Images.SetKeyName(1, "Untitled2.png")

        CType(Me.fProperties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
