' Stand-in for the maker's application wrapper LMHypAppWRP11 (not to be had): the user preferences, kept in the settings file.
Namespace Global.LMHypAppWRP11

    Public Class CLMPreference
        Implements IDisposable

        Private m_browsers As New List(Of String())
        Private m_history As New List(Of String)

        Public Property GridActive As Integer
        Public Property GridVisible As Integer
        Public Property GridW As Integer = 10
        Public Property GridH As Integer = 10
        Public Property GridColorR As Integer = 192
        Public Property GridColorG As Integer = 192
        Public Property GridColorB As Integer = 192
        Public Property NestingModeActive As Integer

        Public Sub Load(key As String)
            LMSettings.SetRegKeyBase(key)
            GridActive = CInt(LMSettings.GetValue("Pref.GridActive", CStr(GridActive)))
            GridVisible = CInt(LMSettings.GetValue("Pref.GridVisible", CStr(GridVisible)))
            GridW = CInt(LMSettings.GetValue("Pref.GridW", CStr(GridW)))
            GridH = CInt(LMSettings.GetValue("Pref.GridH", CStr(GridH)))
            GridColorR = CInt(LMSettings.GetValue("Pref.GridColorR", CStr(GridColorR)))
            GridColorG = CInt(LMSettings.GetValue("Pref.GridColorG", CStr(GridColorG)))
            GridColorB = CInt(LMSettings.GetValue("Pref.GridColorB", CStr(GridColorB)))
            NestingModeActive = CInt(LMSettings.GetValue("Pref.NestingModeActive", CStr(NestingModeActive)))
            m_history = Split(LMSettings.GetValue("Pref.History", ""), vbTab).Where(Function(s) s <> "").ToList()
            m_browsers = Split(LMSettings.GetValue("Pref.Browsers", ""), vbTab).Where(Function(s) s.Contains("|")).Select(Function(s) s.Split("|"c)).ToList()
        End Sub

        Public Sub Save()
            LMSettings.SetValue("Pref.GridActive", CStr(GridActive))
            LMSettings.SetValue("Pref.GridVisible", CStr(GridVisible))
            LMSettings.SetValue("Pref.GridW", CStr(GridW))
            LMSettings.SetValue("Pref.GridH", CStr(GridH))
            LMSettings.SetValue("Pref.GridColorR", CStr(GridColorR))
            LMSettings.SetValue("Pref.GridColorG", CStr(GridColorG))
            LMSettings.SetValue("Pref.GridColorB", CStr(GridColorB))
            LMSettings.SetValue("Pref.NestingModeActive", CStr(NestingModeActive))
            LMSettings.SetValue("Pref.History", String.Join(vbTab, m_history))
        End Sub

        Public Function GetSetting(key As String, defaultValue As String) As String
            Return LMSettings.GetValue("Setting." & key, defaultValue)
        End Function

        Public Sub SaveSetting(key As String, value As String)
            LMSettings.SetValue("Setting." & key, value)
        End Sub

        Public Function GetBrowserCount() As Integer
            Return m_browsers.Count
        End Function

        Public Sub GetBrowser(index As Integer, ByRef name As String, ByRef path As String)
            name = m_browsers(index)(0)
            path = m_browsers(index)(1)
        End Sub

        Public Sub AddBrowser(name As String, path As String)
            m_browsers.Add(New String() {name, path})
        End Sub

        Public Sub ClearBrowsers()
            m_browsers.Clear()
        End Sub

        Public Sub SaveBrowsers()
            LMSettings.SetValue("Pref.Browsers", String.Join(vbTab, m_browsers.Select(Function(b) b(0) & "|" & b(1))))
        End Sub

        Public Function GetNbHistoryFiles() As Integer
            Return m_history.Count
        End Function

        Public Function GetHistoryFile(index As Integer) As String
            If index < 0 OrElse index >= m_history.Count Then Return ""
            Return m_history(index)
        End Function

        Public Sub SetHistoryFile(file As String)
            RemoveHistoryFile(file)
            m_history.Insert(0, file)
            If m_history.Count > 10 Then m_history.RemoveAt(10)
            LMSettings.SetValue("Pref.History", String.Join(vbTab, m_history))
        End Sub

        Public Sub RemoveHistoryFile(file As String)
            m_history.RemoveAll(Function(h) String.Equals(h, file, StringComparison.OrdinalIgnoreCase))
            LMSettings.SetValue("Pref.History", String.Join(vbTab, m_history))
        End Sub

        Public ReadOnly Property InstallerName As String
            Get
                Return LMSettings.GetValue("InstallerName", "")
            End Get
        End Property

        Public Sub DeleteInstallerName()
            LMSettings.Remove("InstallerName")
        End Sub

        Public Sub GetApplicationBound(ByRef maximized As Long, ByRef left As Long, ByRef top As Long, ByRef width As Long, ByRef height As Long, ByRef splitRatio As Double)
            Dim v = LMSettings.GetValue("Pref.Bounds", "0;100;100;1200;800;0.5").Split(";"c)
            maximized = CLng(v(0)) : left = CLng(v(1)) : top = CLng(v(2)) : width = CLng(v(3)) : height = CLng(v(4))
            splitRatio = Double.Parse(v(5), Globalization.CultureInfo.InvariantCulture)
        End Sub

        Public Sub SetApplicationBound(maximized As Long, left As Integer, top As Integer, width As Integer, height As Integer, splitRatio As Double)
            If Double.IsNaN(splitRatio) OrElse Double.IsInfinity(splitRatio) Then splitRatio = 0.5
            LMSettings.SetValue("Pref.Bounds", String.Join(";", maximized, left, top, width, height, splitRatio.ToString(Globalization.CultureInfo.InvariantCulture)))
        End Sub

        Public Sub SetKenelPreference(kernel As LMHypKernelWrp11.CLMKernel)
            If kernel IsNot Nothing Then kernel.ApplyPreference(Me)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
