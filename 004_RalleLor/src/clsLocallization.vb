''' <summary>
''' Translates the visible text of Windows Forms controls, menus, dialogs and tooltips, and loads
''' PictureBox images, from the "RalleLor.Language" resources of the running assembly. Each
''' LoadTextFromResource overload uses a piece of text as the lookup key and replaces that text with
''' the resource string. The Control and Form overloads walk the child tree recursively. They hand
''' toolbars, list views, menu strips and ctlValriNo controls to their own overloads, and isSameType
''' decides those dispatches by walking base types. Every method catches its own exceptions and
''' reports them through EventException, so on failure callers get Nothing, an empty string or a
''' control left as it was.
''' </summary>
Public Class clsLocallization
    'Função: Classe para controle de Locallização de Formulários
    'Tipo: Projeto Externo, DLL

    Private rm As Resources.ResourceManager

    ''' <summary>
    ''' This event receives every exception caught in the class. Nothing is rethrown, so a handler
    ''' here is the only way to learn that a lookup or an assignment failed.
    ''' </summary>
    Public Event EventException(ByVal ex As System.Exception)

    'Inicialização
    Sub New()
        Try
            ' Later calls on rm resolve against the current UI culture and fall back to the
            ' neutral resources, so the language follows the thread's CurrentUICulture at the
            ' moment of each call.
            rm = New Resources.ResourceManager("RalleLor.Language", System.Reflection.Assembly.GetExecutingAssembly())
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    'Funções Adicionais

    Public Function isSameType(ByVal obj As Object, ByVal matchType As System.Type) As Integer
        'Apenas verifica se o tipo de A corresponde ao Tipo de B
        Dim level As Integer = 0

        ' The result is the inheritance distance from obj's runtime type up to matchType: 0 for an
        ' exact match, 1 for a direct base class, and so on. It is -1 when either argument is
        ' Nothing, when matchType is not in the base chain, or on error. Interfaces never match
        ' because only BaseType is followed. For example, a PictureBox checked against Control
        ' gives 1, so callers test for >= 0 to mean "is or derives from".
        Try
            If Not obj Is Nothing And Not matchType Is Nothing Then
                Dim currentLook As Type = obj.GetType

                While Not currentLook Is Nothing
                    If currentLook Is matchType Then
                        Return level
                    End If

                    ' The walk ends after Object, whose BaseType is Nothing.
                    currentLook = currentLook.BaseType
                    level += 1
                End While
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
            Return -1
        End Try

        Return -1
    End Function

    'Funções Públicas

    Public Function LoadImageFromResource(ByVal key As String) As Bitmap
        'Função para carregar Bitmap dos recursos
        'Retorna um bitmap ou object nulo se não encontrado ou ocorrer erros

        Try
            ' A Nothing or empty key returns Nothing without touching rm.
            If Not key Is Nothing AndAlso key.Length > 0 Then
                Dim getimg As Object = rm.GetObject(key)
                ' Only resources stored as Byte arrays are decoded. An entry of any other type
                ' yields Nothing, just as a missing key does.
                If Not getimg Is Nothing AndAlso isSameType(getimg, GetType(Byte())) >= 0 Then
                    Dim ba As Byte() = DirectCast(getimg, Byte())
                    Dim ms As New System.IO.MemoryStream
                    ms.Write(ba, 0, ba.Length)
                    ' The bitmap reads from ms for as long as it lives, so ms stays open.
                    Return New Bitmap(ms)
                End If
            End If

            Return Nothing
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
            Return Nothing
        End Try
    End Function

    Public Sub LoadImageFromResource(ByVal parent As System.Windows.Forms.PictureBox)
        Try
            ' Tag holds the resource key. A PictureBox whose Tag is not a String is left alone,
            ' and Image is replaced only when a bitmap was found, so a missing key keeps the image
            ' set at design time.
            If Not parent Is Nothing AndAlso Not parent.Tag Is Nothing AndAlso isSameType(parent.Tag, GetType(String)) >= 0 Then
                Dim bm As Bitmap = LoadImageFromResource(CStr(parent.Tag))
                If Not bm Is Nothing Then
                    parent.Image = bm
                End If
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadImageFromResource(ByVal parent As System.Windows.Forms.Control)
        Try
            If Not parent Is Nothing AndAlso isSameType(parent, GetType(System.Windows.Forms.PictureBox)) >= 0 Then
                ' The cast matters because overloads are chosen by static type. Without it this
                ' call would pick the Control overload again with the same control and recurse
                ' without end.
                LoadImageFromResource(DirectCast(parent, PictureBox))
            End If

            If Not parent.Controls Is Nothing AndAlso parent.Controls.Count > 0 Then
                ' Every descendant is visited, so a PictureBox at any depth gets its image.
                For Each sonc As System.Windows.Forms.Control In parent.Controls
                    LoadImageFromResource(sonc)
                Next
            End If

        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The text itself is the key. When no entry exists, the text comes back unchanged, so
    ''' untranslated labels stay as typed. A found string is trimmed, so an entry "  Open " gives
    ''' "Open".
    ''' </summary>
    Public Function LoadTextFromResource(ByVal key As String) As String
        'Função para carregar propriedade Text
        'Retorna o Texto

        Try
            If Not key Is Nothing AndAlso key.Length > 0 Then
                Dim translated As String = rm.GetString(key)
                If Not translated Is Nothing Then
                    Return translated.Trim
                Else
                    Return key
                End If
            Else
                ' A Nothing or empty key returns "", so a Nothing property becomes an empty string
                ' once it is assigned back.
                Return ""
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
            Return ""
        End Try
    End Function

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.FileDialog)
        Try
            If Not parent Is Nothing Then
                ' The whole Filter string, pipes included, is the key, so the resource entry must
                ' hold the complete filter in its translated form.
                parent.Filter = LoadTextFromResource(parent.Filter)
                parent.Title = LoadTextFromResource(parent.Title)
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.FolderBrowserDialog)
        Try
            If Not parent Is Nothing Then
                parent.Description = LoadTextFromResource(parent.Description)
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.ListView)
        Try
            If Not parent Is Nothing Then
                ' Only the column header captions are translated; item text is not.
                For Each col As System.Windows.Forms.ColumnHeader In parent.Columns
                    col.Text = LoadTextFromResource(col.Text)
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As ValriNo.ctlValriNo)
        Try
            If Not parent Is Nothing Then
                ' MainText and SecondaryText are each used as their own key.
                parent.MainText = LoadTextFromResource(parent.MainText)
                parent.SecondaryText = LoadTextFromResource(parent.SecondaryText)
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.ToolBar)
        Try
            If Not parent Is Nothing AndAlso Not parent.Buttons Is Nothing Then
                For Each btn As System.Windows.Forms.ToolBarButton In parent.Buttons
                    ' Text and ToolTipText are looked up separately, and either may be missing
                    ' from the resources without affecting the other.
                    btn.Text = LoadTextFromResource(btn.Text)
                    btn.ToolTipText = LoadTextFromResource(btn.ToolTipText)
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.ContextMenuStrip)
        Try
            If Not IsNothing(parent) AndAlso parent.Items.Count > 0 Then
                For x As Integer = 0 To parent.Items.Count - 1
                    ' Items with empty text are skipped. The inner Try means an item that is not a
                    ' ToolStripMenuItem fails its cast on its own, raising EventException while
                    ' the loop continues with the next item.
                    If parent.Items(x).Text <> "" Then
                        Try
                            LoadTextFromResource(DirectCast(parent.Items(x), System.Windows.Forms.ToolStripMenuItem))
                        Catch ex As Exception
                            RaiseEvent EventException(ex)
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.MenuStrip)
        Try
            If Not IsNothing(parent) AndAlso parent.Items.Count > 0 Then
                ' OfType drops separators and other non-menu strip items instead of failing a
                ' cast, and each menu's submenus are handled by the ToolStripMenuItem overload.
                For Each mnu As System.Windows.Forms.ToolStripMenuItem In parent.Items.OfType(Of System.Windows.Forms.ToolStripMenuItem)()
                    LoadTextFromResource(mnu)
                Next
            End If
        Catch ex As Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.ToolStripMenuItem)
        Try
            If Not IsNothing(parent) Then
                ' The item text is translated before its submenu, recursing through every level of
                ' DropDownItems; separators and other strip items are passed over.
                parent.Text = LoadTextFromResource(parent.Text)
                If parent.DropDownItems.Count > 0 Then
                    For Each mnu As System.Windows.Forms.ToolStripMenuItem In parent.DropDownItems.OfType(Of System.Windows.Forms.ToolStripMenuItem)()
                        LoadTextFromResource(mnu)
                    Next
                End If
            End If
        Catch ex As Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.MenuItem)
        Try
            If Not parent Is Nothing Then
                parent.Text = LoadTextFromResource(parent.Text)
            End If

            ' Nested MenuItem children are walked recursively to any depth.
            If Not parent.MenuItems Is Nothing AndAlso parent.MenuItems.Count > 0 Then
                For Each subItem As System.Windows.Forms.MenuItem In parent.MenuItems
                    LoadTextFromResource(subItem)
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.Control)
        'Função para carregar propriedades Text presentes num Container
        'Retorna void

        Try
            If Not parent Is Nothing Then
                ' Every control's Text is looked up, text boxes included, so any control whose
                ' current text equals a resource key is rewritten.
                parent.Text = LoadTextFromResource(parent.Text)

                ' The control's own Text is done first. Then each specialized overload adds the
                ' parts that Text does not cover, such as columns, buttons and menu items.
                If isSameType(parent, GetType(ValriNo.ctlValriNo)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, ValriNo.ctlValriNo))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.ToolBar)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.ToolBar))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.ListView)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.ListView))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.MenuStrip)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.MenuStrip))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.ContextMenuStrip)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.ContextMenuStrip))
                End If

            End If

            If Not parent.Controls Is Nothing AndAlso parent.Controls.Count > 0 Then
                For Each sonc As System.Windows.Forms.Control In parent.Controls
                    ' This is an exact type comparison, unlike isSameType, so a class derived from
                    ' DateTimePicker is not skipped here.
                    If sonc.GetType.Equals(GetType(System.Windows.Forms.DateTimePicker)) Then
                        'Pular Controles DateTime
                    Else
                        LoadTextFromResource(sonc)
                    End If
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.Control, ByVal tooltip As System.Windows.Forms.ToolTip)
        'Função para carregar propriedades Text presentes num Container e seu Tooltip
        'Retorna void

        Try
            If Not parent Is Nothing Then
                ' Empty text is not assigned at all, so controls without text are never written
                ' to.
                If parent.Text <> "" Then
                    parent.Text = LoadTextFromResource(parent.Text)
                End If
                If Not tooltip Is Nothing Then
                    ' The text the ToolTip currently holds for this control is the key. GetToolTip
                    ' gives an empty string when none is set, and that maps back to an empty
                    ' string.
                    tooltip.SetToolTip(parent, LoadTextFromResource(tooltip.GetToolTip(parent)))
                End If

                ' This overload dispatches only ctlValriNo, ToolBar and ListView; menu strips
                ' inside the control tree are not translated through this path.
                If isSameType(parent, GetType(ValriNo.ctlValriNo)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, ValriNo.ctlValriNo))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.ToolBar)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.ToolBar))
                End If

                If isSameType(parent, GetType(System.Windows.Forms.ListView)) >= 0 Then
                    LoadTextFromResource(DirectCast(parent, System.Windows.Forms.ListView))
                End If

            End If

            If Not parent.Controls Is Nothing AndAlso parent.Controls.Count > 0 Then
                For Each sonc As System.Windows.Forms.Control In parent.Controls
                    ' Children are visited only when a ToolTip is given; with Nothing, only the
                    ' parent itself is translated.
                    If Not tooltip Is Nothing Then
                        LoadTextFromResource(sonc, tooltip)
                    End If
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.Menu)
        'Função para carregar propriedades Text presente num MainMenu
        'Retorna void

        Try
            If Not parent Is Nothing AndAlso Not parent.MenuItems Is Nothing Then
                ' The top-level items go to the MenuItem overload, which then recurses into their
                ' submenus.
                For Each mnu As System.Windows.Forms.MenuItem In parent.MenuItems
                    LoadTextFromResource(mnu)
                Next
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.Form, ByVal tooltip As System.Windows.Forms.ToolTip)
        'Função para carregar propriedade Text presente num Container e seu Tooltip
        'Retorna Void
        Try
            If Not parent Is Nothing Then
                ' The cast selects the Control-and-ToolTip overload; without it the call would
                ' resolve back to this Form overload.
                LoadTextFromResource(DirectCast(parent, System.Windows.Forms.Control), tooltip)
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

    Public Sub LoadTextFromResource(ByVal parent As System.Windows.Forms.Form)
        'Função para carregar propriedade Text presente num Container
        'Retorna Void
        Try
            If Not parent Is Nothing Then
                ' The cast sends the form into the recursive Control overload, which translates
                ' the caption and then every child control.
                LoadTextFromResource(DirectCast(parent, System.Windows.Forms.Control))
            End If
        Catch ex As System.Exception
            RaiseEvent EventException(ex)
        End Try
    End Sub

End Class
