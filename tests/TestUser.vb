Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the job tests share: a fresh copy of the sample league, and a user who answers the modal
''' windows (file dialogs and message boxes) that a handler opens.
''' </summary>
Module TestUser

    ''' <summary>Copies tests/league to a new temporary folder and returns it, ending in a separator.</summary>
    Function NewLeague() As String
        Dim root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        FileIO.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "league"), root)
        Return root
    End Function

    ''' <summary>Typed into a file dialog, it cancels the dialog.</summary>
    Public Const Cancelled As String = Nothing

    ''' <summary>
    ''' Runs act while answering each modal window that it opens: a file dialog gets the next of typed
    ''' in its file name box and is accepted (or is cancelled), a message box gets OK. Returns the
    ''' messages shown.
    ''' </summary>
    Function Answering(act As Action, ParamArray typed() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim answered As Form = Nothing
        Dim nextTyped = 0
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                If modal Is Nothing OrElse modal Is answered Then Return
                answered = modal
                Dim message = modal.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim cancel = False
                If message IsNot Nothing Then
                    shown.Add(message.GetValue(modal))
                Else
                    cancel = typed(nextTyped) Is Cancelled
                    modal.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = typed(nextTyped)
                    nextTyped += 1
                End If
                modal.Controls.OfType(Of Button)().First(Function(b) If(cancel, b.Text = "Cancel", b.Text = "OK" OrElse b.Text = "Save" OrElse b.Text = "Open")).PerformClick()
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>Picks the league's box-score folder through menu Update Database, then its league.</summary>
    Sub PickLeague(main As frmMain, league As String)
        main.Show()
        Answering(AddressOf main.mnuOpen.PerformClick, league & "news/html/box_scores/_")
        main.cmbLeague.SelectedIndex = 0
    End Sub

    ''' <summary>The sample league's box scores updated into its log, as menu, league and Update do it.</summary>
    Function UpdatedLeague(main As frmMain) As String
        Dim league = NewLeague()
        PickLeague(main, league)
        Answering(AddressOf main.cmdUpdate.PerformClick)
        Return league
    End Function

    ''' <summary>The Reports window on the updated sample league.</summary>
    Function OpenReports(main As frmMain) As frmReports
        UpdatedLeague(main)
        main.cmdReports.PerformClick()
        Return Application.OpenForms("frmReports")
    End Function

End Module

''' <summary>A test on a new main window; every window still open is closed after it.</summary>
Public MustInherit Class FormTests
    Implements IDisposable

    Protected ReadOnly main As New frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub

End Class
