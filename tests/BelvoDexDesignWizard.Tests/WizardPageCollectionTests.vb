Imports BelvoDex.Design.Wizard
Imports Xunit

Public Class WizardPageCollectionTests

    <Fact>
    Public Sub PageButtonStateChangeReachesTheOwner()
        Dim pages As New WizardPageCollection
        Dim page As New WizardPage
        pages.Add(page)
        ' Nullable and Nothing at first, so a missing event can be told apart from one that
        ' reported False.
        Dim nextState As Boolean? = Nothing
        Dim finishSender As Object = Nothing
        AddHandler pages.NextButtonStateChange, Sub(s, enabled) nextState = enabled
        AddHandler pages.FinishButtonStateChange, Sub(s, enabled) finishSender = s
        page.HasNextButton = False
        ' The handlers get the page itself as sender; the finish event checks this below.
        page.HasFinishButton = True
        Assert.Equal(False, nextState)
        Assert.Same(page, finishSender)
    End Sub

    <Fact>
    Public Sub InsertedPageButtonStateChangeReachesTheOwner()
        Dim pages As New WizardPageCollection
        Dim page As New WizardPage
        ' A page added by Insert must be wired to the same events as a page added by Add.
        pages.Insert(0, page)
        Dim nextState As Boolean? = Nothing
        AddHandler pages.NextButtonStateChange, Sub(s, enabled) nextState = enabled
        page.HasNextButton = False
        Assert.Equal(False, nextState)
    End Sub

    <Fact>
    Public Sub AddRaisesAddedOnce()
        Dim pages As New WizardPageCollection
        Dim added As Integer = 0
        AddHandler pages.Added, Sub(s) added += 1
        pages.Add(New WizardPage)
        Assert.Equal(1, added)
    End Sub

    <Fact>
    Public Sub AddAndInsertKeepOrderAndReportChanges()
        Dim pages As New WizardPageCollection
        Dim first As New WizardPage, second As New WizardPage
        Dim changes As Integer = 0
        AddHandler pages.Changed, Sub(s, e) changes += 1
        ' Add returns the new index, 0. Insert at 0 then moves first to index 1, and each call
        ' raises Changed once, giving 2.
        Assert.Equal(0, pages.Add(first))
        pages.Insert(0, second)
        Assert.Equal(1, pages.IndexOf(first))
        Assert.Same(second, pages(0))
        Assert.Equal(2, changes)
        ' A page's caption change reaches the owner as Changed.
        first.HeaderCaption = "Datakälla"
        Assert.Equal(3, changes)
    End Sub

    <Fact>
    Public Sub RemoveHidesThePageAndRaisesItemRemovedWhileItIsStillListed()
        Dim pages As New WizardPageCollection
        Dim page As New WizardPage
        pages.Add(page)
        ' -2 differs from both 0 and IndexOf's not-found value -1. The assertion therefore shows
        ' that the handler ran and saw the page at index 0, before it left the list.
        Dim indexWhenRemoved As Integer = -2
        AddHandler pages.ItemRemoved, Sub(s, e) indexWhenRemoved = pages.IndexOf(CType(s, WizardPage))
        pages.Remove(page)
        Assert.Equal(0, indexWhenRemoved)
        Assert.False(page.Visible)
        Assert.False(pages.Contains(page))
    End Sub

    <Fact>
    Public Sub AddingNothingIsIgnored()
        Dim pages As New WizardPageCollection
        ' Add(Nothing) returns 0 and adds nothing.
        Assert.Equal(0, pages.Add(Nothing))
        Assert.Equal(0, pages.Count)
    End Sub

End Class
