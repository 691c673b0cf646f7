''' <summary>
''' Converter of the FormLanguage property (RibAcceuilTab).
''' </summary>
Public Class MyCultureInfoConverter : Inherits System.ComponentModel.CultureInfoConverter
End Class
