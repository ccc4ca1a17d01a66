Partial Class DsConsolidatorAux
End Class
