''' <summary>
''' Checks that RalleLor.clsLocallization replaces resource keys with text in form captions,
''' controls, list columns, menu items, tooltips and file dialogs, and that ValriNo.ctlValriNo
''' paints its gradient and caption. Each test gets its localizer from NewLocalization, which sends
''' the EventException event into the shared errors list. Most tests therefore end by asserting that
''' the list is empty, so an exception that was reported but not thrown still fails the test. Text
''' that is not a key must come through unchanged.
''' </summary>
Public Class LocalizationTests

    ''' <summary>
    ''' xUnit creates a new class instance for each test, so this list starts empty every time.
    ''' </summary>
    Private ReadOnly errors As New List(Of Exception)

    Private Function NewLocalization() As RalleLor.clsLocallization
        Dim res As New RalleLor.clsLocallization
        ' The handler is attached before the localizer is handed out, so no reported exception is
        ' missed.
        AddHandler res.EventException, Sub(ex) errors.Add(ex)
        Return res
    End Function

    <Fact>
    Public Sub FormTextsComeFromTheResource()
        Using form As New Form
            form.Text = "RTV_LBL_VIDEO_CAPTURE_TELEVISION_CARD_TUNING"
            Dim label As New Label With {.Text = "R_LBL_COUNTRY_CODE"}
            ' This text is not a resource key and must stay as it is.
            Dim plain As New Label With {.Text = "Not a key"}
            Dim list As New ListView
            list.Columns.Add("RTV_LBL_MAPPED_CHANNELS")
            ' The banner's own MainText and SecondaryText are translated too, not only the
            ' standard Text property.
            Dim banner As New ValriNo.ctlValriNo With {.MainText = "RTV_BTN_AVAILABLE_CHANNELS", .SecondaryText = "RTV_LBL_AVAILABLE_CHANNELS_DESCRIPTION"}
            Dim menu As New MenuStrip
            Dim top As New ToolStripMenuItem("R_BTN_DONE")
            ' Separators at both menu levels have no key, so translation has to pass over them;
            ' this is why Clear ends up at index 1.
            top.DropDownItems.Add(New ToolStripSeparator())
            top.DropDownItems.Add(New ToolStripMenuItem("R_MSG_CLEAR"))
            menu.Items.Add(New ToolStripSeparator())
            menu.Items.Add(top)
            ' Every control is added to the form, so one call with the form reaches all of them.
            form.Controls.AddRange(New Control() {label, plain, list, banner, menu})

            NewLocalization().LoadTextFromResource(form)

            Assert.Equal("Video Capture and Television Card Tuning", form.Text)
            Assert.Equal("Country Code", label.Text)
            Assert.Equal("Not a key", plain.Text)
            Assert.Equal("Mapped Channels", list.Columns(0).Text)
            Assert.Equal("Available Channels", banner.MainText)
            Assert.Equal("Channels exported from the tuner", banner.SecondaryText)
            Assert.Equal("Done", top.Text)
            Assert.Equal("Clear", top.DropDownItems(1).Text)
            Assert.Empty(errors)
        End Using
    End Sub

    <Fact>
    Public Sub TooltipsAndDialogFiltersAreTranslated()
        Using form As New Form, tip As New ToolTip
            Dim button As New Button With {.Text = "R_BTN_OK"}
            form.Controls.Add(button)
            tip.SetToolTip(button, "RCC_MSG_TIP_CHANNEL_PROPERTY")
            Dim res = NewLocalization()
            ' The overload that takes a ToolTip also translates the tooltips set for the form's
            ' controls.
            res.LoadTextFromResource(form, tip)
            Assert.Equal("OK", button.Text)
            Assert.Equal("Edit the properties of the selected channel", tip.GetToolTip(button))

            Using dialog As New SaveFileDialog
                ' Setting Filter throws unless the text is a valid "description|pattern" list.
                dialog.Filter = res.LoadTextFromResource("RTV_BTN_XML_EXTENSION")
                ' Title still holds a key, while Filter is already translated; loading the dialog
                ' translates Title and must leave Filter as it is.
                dialog.Title = "RTV_BTN_SAVE_MAP"
                res.LoadTextFromResource(dialog)
                Assert.Equal("Channel map files (*.xml)|*.xml", dialog.Filter)
                Assert.Equal("Save the channel map", dialog.Title)
            End Using
            Assert.Empty(errors)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyKeysAndMissingImagesGiveNothing()
        Dim res = NewLocalization()
        ' A Nothing or empty key gives an empty string, and an unknown image key gives Nothing,
        ' with no exception reported for either.
        Assert.Equal("", res.LoadTextFromResource(CStr(Nothing)))
        Assert.Equal("", res.LoadTextFromResource(""))
        Assert.Null(res.LoadImageFromResource("RTV_NO_SUCH_IMAGE"))
        Assert.Empty(errors)
    End Sub

    <Fact>
    Public Sub BannerPaintsGradientAndCaption()
        Using banner As New ValriNo.ctlValriNo
            ' The size matches the bitmap and rectangle used below, so the pixel coordinates map
            ' one to one.
            banner.Size = New Size(336, 40)
            banner.GradientColourOne = Color.Red
            banner.GradientColourTwo = Color.Blue
            ' An angle of 90 runs the blend top to bottom, so the top row is near red and the
            ' bottom row near blue; turning the shadow off leaves the caption in exact lime.
            banner.BlendAngle = 90
            banner.DropShadow = False
            banner.TextColour = Color.Lime
            banner.MainFont = New Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold)
            banner.MainText = "WWW"
            banner.SecondaryText = " "
            banner.MainTextHorizontalAlign = ValriNo.ctlValriNo.CtlMainTextHorizontalAlignment.TextAlignLeft
            banner.MainTextVerticalAlign = ValriNo.ctlValriNo.CtlMainTextVerticalAlignment.MainTextAlignTopAlign

            Using bmp As New Bitmap(336, 40)
                ' The banner paints on its panel; Mono's DrawToBitmap draws no child controls.
                banner.Controls(0).DrawToBitmap(bmp, New Rectangle(0, 0, 336, 40))
                ' x = 300 lies well right of a short left-aligned caption, so these pixels show
                ' only the gradient.
                Dim top = bmp.GetPixel(300, 0)
                Dim bottom = bmp.GetPixel(300, 39)
                Assert.True(top.R > 200 AndAlso top.B < 50, top.ToString())
                Assert.True(bottom.B > 200 AndAlso bottom.R < 50, bottom.ToString())

                ' Exact lime pixels are counted in the 81 by 26 box at the top left, where a
                ' top-left "WWW" in 14-point bold is drawn; more than 20 proves the caption was
                ' painted.
                Dim captionPixels = 0
                For x = 0 To 80
                    For y = 0 To 25
                        If bmp.GetPixel(x, y).ToArgb() = Color.Lime.ToArgb() Then captionPixels += 1
                    Next
                Next
                Assert.True(captionPixels > 20, captionPixels.ToString())
            End Using
        End Using
    End Sub
End Class
