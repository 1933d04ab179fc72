''' <summary>
''' Shows search results as a stack of mySearchItem controls inside Panel1, filled by ItemsAdd and
''' emptied by ItemClear, and re-raises each item's AddToDownload as its own event so a parent needs
''' only one handler.
''' </summary>
Public Class mySearchResult
  Public ReadOnly Property ItemsCount() As Integer
    Get
      Return Panel1.Controls.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal Index As Integer) As mySearchItem
    Get
      ' Index is zero-based and must be below ItemsCount.
      Return Panel1.Controls.Item(Index)
    End Get
  End Property

  Public Sub ItemsAdd(ByVal title As String, ByVal url As String)
    Dim newItem As mySearchItem
    With Panel1
      newItem = New mySearchItem
      With newItem
        .Title = title
        .URl = url
        .Dock = DockStyle.Top
      End With
      AddHandler newItem.AddToDownload, AddressOf Add2Download
      .Controls.Add(newItem)
      .Refresh()
    End With
  End Sub

  Public Sub ItemClear()
    With Panel1
      .Controls.Clear()
    End With
  End Sub

  Private Sub Add2Download(ByVal sender As Object, ByVal e As System.EventArgs)
    ' sender stays the clicked item, so handlers can read its Title and URl.
    RaiseEvent AddToDownload(sender, e)
  End Sub
  Public Event AddToDownload As System.EventHandler
End Class
