Namespace My.Resources

    ''' <summary>
    ''' The program's resources, read from the assembly. The window icon is My\app.ico, embedded
    ''' under the name "app.ico" (see TextEditor.vbproj).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        ''' <summary>
        ''' A new Icon on every read, so a form may dispose the one it holds.
        ''' </summary>
        Friend ReadOnly Property app() As System.Drawing.Icon
            Get
                Using ストリーム As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("app.ico")
                    Return New System.Drawing.Icon(ストリーム)
                End Using
            End Get
        End Property

    End Module

End Namespace
