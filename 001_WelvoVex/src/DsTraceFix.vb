Partial Class DsTraceFix

End Class
