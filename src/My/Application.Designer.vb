Namespace My

    Partial Friend Class MyApplication

        ' GDI+ text rendering: Mono draws no text in txtHelp (Fixed3D) with the default
        Protected Shared Shadows ReadOnly Property UseCompatibleTextRendering() As Boolean
            Get
                Return True
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.JM128Bootloader.Bootloader
        End Sub
    End Class
End Namespace
