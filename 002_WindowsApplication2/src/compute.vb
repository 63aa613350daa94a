Module compute
    Public uf1 As New UserForm1
    Public uf22 As New UserForm22
    Public test As Int64
    Public Sub main()
        ' Closing this form, not UserForm1, ends the message loop.
        Application.Run(uf22)
    End Sub

End Module
