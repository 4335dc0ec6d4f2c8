Partial Friend Class clsDbqQuoteSection

    ''' <summary>
    ''' Represents strongly named DataRow class.
    ''' </summary>
    Partial Friend Class clsDrqQuoteSection
        Inherits DataRow

    End Class

End Class
