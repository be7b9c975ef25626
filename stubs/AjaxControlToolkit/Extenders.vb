' Stand-in for the AjaxControlToolkit package, which no package registry here serves: only the
' members that ExpenseDocument.aspx and its code call. The extenders render nothing themselves;
' their client side is a startup script registered through ScriptManager, so it runs after full
' and partial postbacks alike.
Imports System.Web.UI

Namespace AjaxControlToolkit

    Public MustInherit Class ExtenderBase
        Inherits Control

        Public Property TargetControlID As String

        ''' <summary>The script expression for the browser element of the control with this ID.</summary>
        Protected Function Element(ByVal id As String) As String
            Return "document.getElementById('" & NamingContainer.FindControl(id).ClientID & "')"
        End Function

        Protected Sub Register(ByVal key As String, ByVal script As String)
            ScriptManager.RegisterStartupScript(Page, GetType(ExtenderBase), ClientID & key, script, True)
        End Sub
    End Class

    ''' <summary>
    ''' Shows the popup panel when its target is clicked or Show() is called, hides it on Hide() or
    ''' when the cancel control is clicked (without a postback).
    ''' </summary>
    Public Class ModalPopupExtender
        Inherits ExtenderBase

        Public Property PopupControlID As String
        Public Property CancelControlID As String

        Private Function Display(ByVal value As String) As String
            Return Element(PopupControlID) & ".style.display='" & value & "';"
        End Function

        Public Sub Show()
            Register("show", Display("block"))
        End Sub

        Public Sub Hide()
            Register("show", Display("none"))
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Dim script As String = Element(TargetControlID) & ".onclick=function(){" & Display("block") & "return false;};"
            If Not String.IsNullOrEmpty(CancelControlID) Then
                script &= Element(CancelControlID) & ".onclick=function(){" & Display("none") & "return false;};"
            End If
            Register("wire", script)
        End Sub
    End Class

    Public Enum FilterTypes
        Numbers = 2
    End Enum

    ''' <summary>Keeps every character but the digits out of its target text box.</summary>
    Public Class FilteredTextBoxExtender
        Inherits ExtenderBase

        Public Property FilterType As FilterTypes

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Register("filter", Element(TargetControlID) & ".oninput=function(){this.value=this.value.replace(/[^0-9]/g,'');};")
        End Sub
    End Class

End Namespace
