Namespace My
Partial Class MyApplication

End Class
End Namespace
