Namespace My.Resources

    ' The program's images, embedded from the Resources folder.
    Friend Module Resources

        Friend ReadOnly Property searchbutton() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("TelroTro.searchbutton.png"))
            End Get
        End Property
    End Module
End Namespace
