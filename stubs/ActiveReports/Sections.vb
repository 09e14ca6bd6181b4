' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), not the engine itself:
' the sections and controls that a layout (.rpx) holds, with the members that MT2241 calls.

''' <summary>一つのバンド。Format の後、Visible ならページに置かれる。</summary>
Public Class Section
    Public Event Format As EventHandler
    Public Name As String = ""
    Public Height As Single
    Public Visible As Boolean = True
    ''' <summary>
    ''' Kept but never drawn here; in ActiveReports, BackColor paints the section's background.
    ''' </summary>
    Public BackColor As Color = Color.Empty
    Public ReadOnly Controls As New List(Of ARControl)
    Friend mrpt As ActiveReport

    ''' <summary>しおりを記録する。ページ番号はこのバンドを置いた時に決まる。</summary>
    Public Sub AddBookmark(ByVal strText As String)
        mrpt.mlstBookmarkWait.Add(strText)
    End Sub

    Friend Sub subFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    ''' <summary>グループのキーになるフィールド名</summary>
    Public DataField As String = ""
End Class

Public Class Detail
    Inherits Section
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

''' <summary>コントロール共通。位置はインチ。</summary>
Public Class ARControl
    Public Left As Single
    Public Top As Single
    Public Visible As Boolean = True
    Public DataField As String = ""
    Public Text As String = ""
End Class

Public Class Label
    Inherits ARControl
End Class

Public Class Line
    Inherits ARControl
End Class

Public Class TextBox
    Inherits ARControl
    Public OutputFormat As String = ""
    ''' <summary>"SubTotal" または "PageCount"、集計しない時は ""</summary>
    Public SummaryType As String = ""
    Public SummaryGroup As String = ""
    Public SummaryRunning As SummaryRunning
    Friend mdecSum As Decimal
End Class

Public Enum SummaryRunning
    None
    All
End Enum

Public Class Field
    Public Value As Object
End Class

Public Class FieldCollection
    Private ReadOnly mdic As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

    Public Sub Add(ByVal strName As String)
        mdic(strName) = New Field
    End Sub

    Default Public ReadOnly Property Item(ByVal strName As String) As Field
        Get
            Return mdic(strName)
        End Get
    End Property
End Class
