Namespace My.Resources
    ''' <summary>
    ''' The pictures and icons of the forms, from Resources.resx.
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FXTH87_ProgramV2._12客户定制.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Analysis() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Analysis"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckBoxOff() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CheckBoxOff"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckBoxOn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CheckBoxOn"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property downloadIco() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("downloadIco"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property downloadOfflineIco() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("downloadOfflineIco"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GetBinButton() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GetBinButton"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property getdataIco() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("getdataIco"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property GetLimitTimesLeftButton() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GetLimitTimesLeftButton"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startCleanBuf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startCleanBuf"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startCleanBufSmall() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startCleanBufSmall"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startDownload() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startDownload"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property startDownloadOffline() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("startDownloadOffline"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tireCar() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tireCar"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
