''' <summary>
''' Stand-in for the maker's XsysConverter library, which can't be had here. It holds only the
''' shared members that MisaRo calls, each doing the conversion its callers need.
''' </summary>
Public NotInheritable Class cConverter

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The date as text in sFormat. An empty sCulture means the current culture, else the named
    ''' one, so "ddd" in "en-AU" gives that culture's abbreviated day name. A value that is not a
    ''' date gives oDefault.
    ''' </summary>
    Public Shared Function ToDateStr(ByVal oValue As Object, ByVal sFormat As String, ByVal sCulture As String, ByVal oDefault As Object) As String
        If Not IsDate(oValue) Then Return oDefault
        Dim oCulture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        If sCulture <> "" Then oCulture = New Globalization.CultureInfo(sCulture)
        Return CDate(oValue).ToString(sFormat, oCulture)
    End Function

    ''' <summary>
    ''' Keeps only what sFormat shows: "yyyy-MM-dd" drops the time, and "h:mm tt" gives that time
    ''' of day on 1 January of year 1, the date VB gives a time. DBNull, Nothing or a value that is
    ''' not a date give Nothing.
    ''' </summary>
    Public Shared Function ToDate(ByVal oValue As Object, ByVal sFormat As String) As Date
        If Not IsDate(oValue) Then Return Nothing
        Dim oCulture As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Return Date.ParseExact(CDate(oValue).ToString(sFormat, oCulture), sFormat, oCulture, Globalization.DateTimeStyles.NoCurrentDateDefault)
    End Function

    ''' <summary>
    ''' The value as a Decimal, or dDefault where it is DBNull, Nothing or not a number.
    ''' </summary>
    Public Shared Function ToDec(ByVal oValue As Object, ByVal dDefault As Decimal) As Decimal
        If oValue Is Nothing OrElse IsDBNull(oValue) OrElse Not IsNumeric(oValue) Then Return dDefault
        Return CDec(oValue)
    End Function

    ''' <summary>
    ''' The value as an Integer, 0 for Nothing, blank or not a number.
    ''' </summary>
    Public Shared Function ToInt(ByVal oValue As Object) As Integer
        If oValue Is Nothing OrElse IsDBNull(oValue) OrElse Not IsNumeric(oValue) Then Return 0
        Return CInt(oValue)
    End Function

    ''' <summary>
    ''' The value as a Boolean, False for DBNull or Nothing.
    ''' </summary>
    Public Shared Function ToBool(ByVal oValue As Object) As Boolean
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return False
        Return CBool(oValue)
    End Function

    ''' <summary>
    ''' Does nothing while oErr.Number is 0, so a caller can reach its error label on every run.
    ''' Otherwise it shows the error's description and sText in a message box.
    ''' </summary>
    Public Shared Sub ShowError(ByVal oErr As ErrObject, ByVal sText As String)
        If oErr.Number = 0 Then Exit Sub
        Windows.Forms.MessageBox.Show(oErr.Description & vbCrLf & sText, "Error " & oErr.Number, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
    End Sub

End Class
