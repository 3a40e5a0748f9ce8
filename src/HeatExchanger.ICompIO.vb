Partial Friend Class HeatExchanger
    Implements ICompIO
End Class
