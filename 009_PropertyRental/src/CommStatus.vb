''' <summary>
''' Shares a single CommEventManager, g_comm, which CComm updates during every transfer.
''' </summary>
Module CommStatus

    Public g_comm As New CommEventManager

End Module
