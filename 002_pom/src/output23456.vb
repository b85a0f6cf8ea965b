' Declares private state shared across the partial module: a Boolean flag and an integer constant.
#Region "Imports"


#End Region

Partial Module output23456

    ''' <summary>
    ''' Starts as False, as Visual Basic initializes Boolean fields by default.
    ''' </summary>
    Private results_exist As Boolean

    Private Const tr_iaddon As Integer = 1

End Module
