Partial Class EazyRFds
    Partial Class ParamsDtDataTable

    End Class
End Class
