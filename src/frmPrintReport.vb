''' <summary>
''' Declares frmPrintReport with an empty body, defining no fields, methods or behavior.
''' </summary>
Class frmPrintReport

End Class
