Namespace App.Startup

    ' MyServices.Forms hands out the same default instances as My.Forms.
    Friend Module MyServices
        Friend ReadOnly Property Forms As My.MyProject.MyForms
            Get
                Return My.Forms
            End Get
        End Property
    End Module

End Namespace
