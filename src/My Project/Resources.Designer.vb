Namespace My.Resources

    ' The program's resources, embedded in the assembly by SecureDelete.vbproj.
    Friend Module Resources

        ' The form's icon. The art is missing: Resources\securedelete.ico is a blank placeholder.
        Friend ReadOnly Property securedelete() As System.Drawing.Icon
            Get
                Return New System.Drawing.Icon(GetType(Resources).Assembly.GetManifestResourceStream("securedelete.ico"))
            End Get
        End Property
    End Module

End Namespace
