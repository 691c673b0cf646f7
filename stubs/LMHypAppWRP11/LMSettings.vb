' Stand-in for the maker's application wrapper LMHypAppWRP11 (not to be had): the settings file that its preferences and the kernel's settings persist in.
Namespace Global.LMHypAppWRP11

    Friend Class LMSettings
        Private Shared m_values As Dictionary(Of String, String)
        Private Shared m_appName As String = "QuaroTor"
        Friend Shared RegKeyBase As String = "Software\DALSATIX\QuaroTor\"

        Friend Shared Sub SetRegKeyBase(key As String)
            If String.IsNullOrEmpty(key) Then Return
            RegKeyBase = If(key.EndsWith("\"), key, key & "\")
            Dim parts = key.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length > 0 AndAlso parts(parts.Length - 1) <> m_appName Then
                m_appName = parts(parts.Length - 1)
                m_values = Nothing
            End If
        End Sub

        Friend Shared ReadOnly Property FolderPath As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DALSATIX", m_appName)
            End Get
        End Property

        Private Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(FolderPath, "settings.ini")
            End Get
        End Property

        Private Shared Function Values() As Dictionary(Of String, String)
            If m_values Is Nothing Then
                m_values = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                If IO.File.Exists(FilePath) Then
                    For Each line In IO.File.ReadAllLines(FilePath)
                        Dim p = line.IndexOf("="c)
                        If p > 0 Then m_values(line.Substring(0, p)) = TextFormat.Unescape(line.Substring(p + 1))
                    Next
                End If
            End If
            Return m_values
        End Function

        Friend Shared Function Has(key As String) As Boolean
            Return Values().ContainsKey(key)
        End Function

        Friend Shared Function GetValue(key As String, defaultValue As String) As String
            Dim v As String = Nothing
            If Values().TryGetValue(key, v) Then Return v
            Return defaultValue
        End Function

        Friend Shared Sub SetValue(key As String, value As String)
            Values()(key) = If(value, "")
            Save()
        End Sub

        Friend Shared Sub Remove(key As String)
            If Values().Remove(key) Then Save()
        End Sub

        Friend Shared Sub Save()
            IO.Directory.CreateDirectory(FolderPath)
            IO.File.WriteAllLines(FilePath, Values().Select(Function(kv) kv.Key & "=" & TextFormat.Escape(kv.Value)).ToArray())
        End Sub
    End Class

    Friend NotInheritable Class TextFormat
        Friend Shared Function Escape(s As String) As String
            If s Is Nothing Then Return ""
            Return s.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Friend Shared Function Unescape(s As String) As String
            Dim sb As New System.Text.StringBuilder()
            Dim i = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "n"c : sb.Append(vbLf)
                        Case "r"c : sb.Append(vbCr)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        ''' <summary>Reads "[section]" headed blocks of key=value lines.</summary>
        Friend Shared Function ReadSections(file As String) As List(Of KeyValuePair(Of String, Dictionary(Of String, String)))
            Dim result As New List(Of KeyValuePair(Of String, Dictionary(Of String, String)))
            Dim current As Dictionary(Of String, String) = Nothing
            For Each line In IO.File.ReadAllLines(file)
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    current = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    result.Add(New KeyValuePair(Of String, Dictionary(Of String, String))(line.Substring(1, line.Length - 2), current))
                ElseIf current IsNot Nothing Then
                    Dim p = line.IndexOf("="c)
                    If p > 0 Then current(line.Substring(0, p)) = Unescape(line.Substring(p + 1))
                End If
            Next
            Return result
        End Function

        Friend Shared Sub WriteSection(sb As System.Text.StringBuilder, name As String, values As IEnumerable(Of KeyValuePair(Of String, String)))
            sb.Append("[").Append(name).AppendLine("]")
            For Each kv In values
                sb.Append(kv.Key).Append("=").AppendLine(Escape(kv.Value))
            Next
        End Sub

        ''' <summary>Public read/write properties of simple types, as text.</summary>
        Friend Shared Function GetProps(o As Object) As List(Of KeyValuePair(Of String, String))
            Dim result As New List(Of KeyValuePair(Of String, String))
            For Each p In o.GetType().GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso IsSimple(p.PropertyType) Then
                    result.Add(New KeyValuePair(Of String, String)(p.Name, Convert.ToString(p.GetValue(o, Nothing), Globalization.CultureInfo.InvariantCulture)))
                End If
            Next
            Return result
        End Function

        Friend Shared Sub SetProps(o As Object, values As Dictionary(Of String, String))
            For Each p In o.GetType().GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim v As String = Nothing
                If p.CanWrite AndAlso p.GetIndexParameters().Length = 0 AndAlso IsSimple(p.PropertyType) AndAlso values.TryGetValue(p.Name, v) Then
                    Try
                        p.SetValue(o, Convert.ChangeType(v, p.PropertyType, Globalization.CultureInfo.InvariantCulture), Nothing)
                    Catch ex As FormatException
                    End Try
                End If
            Next
        End Sub

        Private Shared Function IsSimple(t As Type) As Boolean
            Return t Is GetType(String) OrElse t Is GetType(Integer) OrElse t Is GetType(Decimal) OrElse t Is GetType(Boolean) OrElse t Is GetType(Double) OrElse t Is GetType(Long)
        End Function
    End Class
End Namespace
