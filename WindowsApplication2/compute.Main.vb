Module compute
    Public test As Int64
    Public Sub main()
        ' UserForm1 is the first screen; its Load runs Initialize, which creates Excel. Ending the
        ' program goes through Application.Exit, since its own close is cancelled.
        Application.Run(uf1)
    End Sub

End Module
