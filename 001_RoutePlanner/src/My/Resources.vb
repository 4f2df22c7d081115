Namespace My.Resources
    ''' <summary>
    ''' The program's icon and images, embedded from the Resources folder under their own names.
    ''' </summary>
    Friend Module Resources
        ''' <summary>
        ''' Each name is looked up as a manifest resource with ".png" appended, so it must match the
        ''' embedded file's name exactly; a name that matches nothing yields Nothing, and the Bitmap
        ''' constructor then throws.
        ''' </summary>
        Private Function Image(ByVal name As String) As Bitmap
            Return New Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(name & ".png"))
        End Function

        ''' <summary>
        ''' All these initializers run together the first time any member of the module is used, so
        ''' one missing resource makes that first use fail. After that, each property returns the
        ''' same shared instance on every read, so a caller that disposes it spoils it for every
        ''' other user.
        ''' </summary>
        Friend ReadOnly Property MoonStar1 As New Icon(GetType(Resources).Assembly.GetManifestResourceStream("MoonStar1.ico"))
        Friend ReadOnly Property CheckBox_Checked As Bitmap = Image("CheckBox_Checked")
        Friend ReadOnly Property CheckBox_Unchecked As Bitmap = Image("CheckBox_Unchecked")
        Friend ReadOnly Property system_run_32 As Bitmap = Image("system_run_32")
        Friend ReadOnly Property view_refresh_32 As Bitmap = Image("view_refresh_32")
        Friend ReadOnly Property zoom_in_32 As Bitmap = Image("zoom_in_32")
        Friend ReadOnly Property zoom_out_32 As Bitmap = Image("zoom_out_32")
        Friend ReadOnly Property zoom_fit_32 As Bitmap = Image("zoom_fit_32")
        Friend ReadOnly Property transform_move_32 As Bitmap = Image("transform_move_32")
        Friend ReadOnly Property document_import_16 As Bitmap = Image("document_import_16")
        Friend ReadOnly Property document_new_16 As Bitmap = Image("document_new_16")
        Friend ReadOnly Property setprj_16px As Bitmap = Image("setprj_16px")
        Friend ReadOnly Property document_open_16 As Bitmap = Image("document_open_16")
        Friend ReadOnly Property document_save_16 As Bitmap = Image("document_save_16")
        Friend ReadOnly Property help_contents_16 As Bitmap = Image("help_contents_16")
        Friend ReadOnly Property help_about_16 As Bitmap = Image("help_about_16")
    End Module
End Namespace
