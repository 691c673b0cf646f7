' Issue 7: the main window built the way KernelCtx builds it, and one command driven through it.
<Collection(AppCollection.Name)>
Public Class MainWindowTests
    Private ReadOnly m_app As AppFixture

    Public Sub New(app As AppFixture)
        m_app = app
    End Sub

    <Fact>
    Public Sub MainWindowShowsRibbonObjectBarPanelsAndStatusBar()
        ' The checks run inside m_app.UI, as every other access to controls in these tests does,
        ' and they look at the window the shared fixture already built rather than a fresh one.
        m_app.UI(Sub()
                     Dim app As QuaroTor.FormApp = m_app.App
                     Assert.True(app.Visible)
                     Assert.True(app.ribFormApp.Visible)
                     Assert.True(app.ribNavBarObjets.Visible)
                     Assert.True(app.StatusBar.Visible)
                     Assert.True(app.m_FormBarListElements.Visible)
                 End Sub)
        ' The fixture's Errors list is checked after the UI call, so any error raised while the
        ' window was inspected fails the test even when every visibility check passed.
        Assert.Empty(m_app.Errors)
    End Sub

    <Fact>
    Public Sub TextAddedFromObjectBarIsSavedToThePage()
        m_app.WithNewDocument("Issue7", Sub(doc)
                                            Dim pag As String = Path.Combine(Path.GetDirectoryName(doc.Context.Project.Filename), "index.pag")
                                            ' A fresh page holds no text object, so the later
                                            ' Contains check can only pass if the save wrote the
                                            ' new object.
                                            Assert.DoesNotContain("LMTXT", File.ReadAllText(pag))

                                            ' The ribbon command acts on the main window's current
                                            ' document, so confirming it is doc ties the object
                                            ' count below to this page.
                                            Assert.Same(doc, m_app.UIGet(Function() m_app.App.FormDocument))
                                            m_app.Click(m_app.App.ribObjText)
                                            Assert.Equal(1, m_app.UIGet(Function() doc.m_kernel.Page.Objects.Count))
                                            ' Adding the object changes only the page in memory,
                                            ' and index.pag stays as it was until ribFileSave2 is
                                            ' clicked.
                                            Assert.DoesNotContain("LMTXT", File.ReadAllText(pag))
                                            m_app.Click(m_app.App.ribFileSave2)

                                            Assert.Contains("ObjType=LMTXT", File.ReadAllText(pag))
                                        End Sub)
    End Sub
End Class
