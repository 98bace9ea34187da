Imports System.Web.UI

' Controls of the framework's names that the page class in this namespace creates instead of the framework's
' own, each mending one place where Mono's System.Web differs from .NET and breaks the page.
Namespace ASP
    ''' <summary>
    ''' Mono's UpdatePanel has no IAttributeAccessor, and the cast to it ends the process: this one keeps the
    ''' markup's attributes and writes them on the panel's element.
    ''' </summary>
    Public Class UpdatePanel
        Inherits System.Web.UI.UpdatePanel
        Implements IAttributeAccessor

        Private ReadOnly _attributes As New Dictionary(Of String, String)

        Public Function GetAttribute(ByVal key As String) As String Implements IAttributeAccessor.GetAttribute
            Dim value As String = Nothing
            _attributes.TryGetValue(key, value)
            Return value
        End Function

        Public Sub SetAttribute(ByVal key As String, ByVal value As String) Implements IAttributeAccessor.SetAttribute
            _attributes(key) = value
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            For Each attribute As KeyValuePair(Of String, String) In _attributes
                writer.AddAttribute(attribute.Key, attribute.Value)
            Next
            MyBase.Render(writer)
        End Sub
    End Class

    ''' <summary>
    ''' Mono's HtmlSelect empties its options on DataBind even without a data source: this one keeps them.
    ''' </summary>
    Public Class HtmlSelect
        Inherits System.Web.UI.HtmlControls.HtmlSelect

        Protected Overrides Sub OnDataBinding(ByVal e As EventArgs)
            Dim options(Items.Count - 1) As WebControls.ListItem
            Items.CopyTo(options, 0)
            MyBase.OnDataBinding(e)
            If DataSource Is Nothing Then Items.AddRange(options)
        End Sub
    End Class

    ''' <summary>
    ''' In Mono, Style.Remove does not reach the rendered style attribute, and after a postback Style still
    ''' holds the markup's first value: this one reads Style from ViewState and writes it back before it is saved.
    ''' </summary>
    Public Class HtmlGenericControl
        Inherits System.Web.UI.HtmlControls.HtmlGenericControl

        Public Sub New(ByVal tag As String)
            MyBase.New(tag)
        End Sub

        Protected Overrides Sub LoadViewState(ByVal savedState As Object)
            MyBase.LoadViewState(savedState)
            Style.Value = Attributes("style")
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Style.Value = Style.Value
        End Sub
    End Class

    ''' <summary>
    ''' The same mend of Style as HtmlGenericControl's, for the Reset button.
    ''' </summary>
    Public Class HtmlInputButton
        Inherits System.Web.UI.HtmlControls.HtmlInputButton

        Protected Overrides Sub LoadViewState(ByVal savedState As Object)
            MyBase.LoadViewState(savedState)
            Style.Value = Attributes("style")
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Style.Value = Style.Value
        End Sub
    End Class
End Namespace
