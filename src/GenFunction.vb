''' <summary>
''' General helpers shared by the laundry pages.
''' </summary>
Public Class GenFunction

    ''' <summary>
    ''' Returns the date as text in the given format, such as "dd/MM/yyyy".
    ''' </summary>
    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function
End Class
