Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    ''' <summary>
    ''' Runs on every size change of TabControl1. If it is raised while any button referenced here
    ''' is still Nothing, the first access to that button throws NullReferenceException.
    ''' </summary>
    Private Sub TabControl1_SizeChanged(sender As Object, e As EventArgs) Handles TabControl1.SizeChanged

        ' The / operator divides as Double, and the assignment to Integer rounds to the nearest
        ' whole pixel with ties to even, so the width is rounded rather than truncated. A tab area
        ' 503 pixels wide gives 498 / 5 = 99.6, so 100. A width of 497 gives 98.4, so 98. Below 8
        ' pixels the result is zero or negative.
        Dim Newbuttonwidth As Integer = (TabControl1.Size.Width - 5) / 5

        '1--------------------------------------------------------------inline-1
        Button1.Width = Newbuttonwidth
        ' Row one is Button1, Button9, Button17, Button25 and Button33, and every later row n
        ' follows the same pattern as Button n, n+8, n+16, n+24 and n+32. The widths are set
        ' before any left edge because each Left below adds a width that must already hold the new
        ' value.
        Button9.Width = Newbuttonwidth
        Button17.Width = Newbuttonwidth
        Button25.Width = Newbuttonwidth
        Button33.Width = Newbuttonwidth

        ' Columns are chained left to right with a 1-pixel overlap, so five columns span 5 × width
        ' - 4 pixels. With a width of 100 that is 496.
        Button9.Left = Button1.Left + Button1.Width - 1
        ' Each left edge is read from the button placed just before it, so these four lines must
        ' keep this order. Moving one up would read a left edge that has not yet been updated for
        ' the new size.
        Button17.Left = Button9.Left + Button9.Width - 1
        Button25.Left = Button17.Left + Button17.Width - 1
        Button33.Left = Button25.Left + Button25.Width - 1
        '2--------------------------------------------------------------inline-2
        Button2.Width = Newbuttonwidth
        Button10.Width = Newbuttonwidth
        Button18.Width = Newbuttonwidth
        Button26.Width = Newbuttonwidth
        Button34.Width = Newbuttonwidth

        ' No left edge of Button1 to Button8 is assigned anywhere in this method. The first column
        ' therefore stays where the designer put it, and every other column is measured from it.
        Button10.Left = Button2.Left + Button2.Width - 1
        Button18.Left = Button10.Left + Button10.Width - 1
        Button26.Left = Button18.Left + Button18.Width - 1
        Button34.Left = Button26.Left + Button26.Width - 1
        '3--------------------------------------------------------------inline-3
        Button3.Width = Newbuttonwidth
        Button11.Width = Newbuttonwidth
        Button19.Width = Newbuttonwidth
        Button27.Width = Newbuttonwidth
        Button35.Width = Newbuttonwidth

        ' Rows three to eight take their column positions from row two, so row two must be placed
        ' before them.
        Button11.Left = Button2.Left + Button2.Width - 1
        ' Button19 is placed from Button10 rather than from Button11 just above, so row three
        ' copies row two's positions instead of chaining on itself. With a width of 100 and
        ' Button2 at 0, its columns fall at 99, 198, 297 and 396.
        Button19.Left = Button10.Left + Button10.Width - 1
        Button27.Left = Button18.Left + Button18.Width - 1
        Button35.Left = Button26.Left + Button26.Width - 1
        '4--------------------------------------------------------------inline-4
        Button4.Width = Newbuttonwidth
        Button12.Width = Newbuttonwidth
        Button20.Width = Newbuttonwidth
        Button28.Width = Newbuttonwidth
        Button36.Width = Newbuttonwidth

        ' Row four uses exactly the formulas of row three, so rows three to eight get identical
        ' left edges, and changing row two's spacing moves every one of them together.
        Button12.Left = Button2.Left + Button2.Width - 1
        Button20.Left = Button10.Left + Button10.Width - 1
        Button28.Left = Button18.Left + Button18.Width - 1
        Button36.Left = Button26.Left + Button26.Width - 1
        '5--------------------------------------------------------------inline-5
        Button5.Width = Newbuttonwidth
        Button13.Width = Newbuttonwidth
        Button21.Width = Newbuttonwidth
        Button29.Width = Newbuttonwidth
        Button37.Width = Newbuttonwidth

        Button13.Left = Button2.Left + Button2.Width - 1
        Button21.Left = Button10.Left + Button10.Width - 1
        Button29.Left = Button18.Left + Button18.Width - 1
        Button37.Left = Button26.Left + Button26.Width - 1
        '6--------------------------------------------------------------inline-6
        Button6.Width = Newbuttonwidth
        Button14.Width = Newbuttonwidth
        Button22.Width = Newbuttonwidth
        Button30.Width = Newbuttonwidth
        Button38.Width = Newbuttonwidth

        Button14.Left = Button2.Left + Button2.Width - 1
        Button22.Left = Button10.Left + Button10.Width - 1
        Button30.Left = Button18.Left + Button18.Width - 1
        Button38.Left = Button26.Left + Button26.Width - 1
        '7--------------------------------------------------------------inline-7
        Button7.Width = Newbuttonwidth
        Button15.Width = Newbuttonwidth
        Button23.Width = Newbuttonwidth
        Button31.Width = Newbuttonwidth
        ' btBeleg and Istgleich receive an identical size and position, so they cover the same
        ' cell completely.
        btBeleg.Width = Newbuttonwidth
        Istgleich.Width = Newbuttonwidth

        ' Row seven has only four numbered buttons. Its fifth cell is the btBeleg and Istgleich
        ' position, placed from Button26 just like Button35 to Button38.
        Button15.Left = Button2.Left + Button2.Width - 1
        Button23.Left = Button10.Left + Button10.Width - 1
        Button31.Left = Button18.Left + Button18.Width - 1
        btBeleg.Left = Button26.Left + Button26.Width - 1
        Istgleich.Left = Button26.Left + Button26.Width - 1
        '8--------------------------------------------------------------inline-8
        Button8.Width = Newbuttonwidth
        Button16.Width = Newbuttonwidth
        Button24.Width = Newbuttonwidth
        Button32.Width = Newbuttonwidth
        ' Half a column plus one, again rounded with ties to even. A width of 100 gives 51; a
        ' width of 99 gives 49.5 + 1 = 50.5, so 50. With the 1-pixel overlap the two halves
        ' together span 101 and 99 pixels respectively.
        Storno.Width = Newbuttonwidth / 2 + 1
        GegebenButton.Width = Newbuttonwidth / 2 + 1

        ' Row eight likewise stops at Button32, and its fifth cell is split between Storno and
        ' GegebenButton.
        Button16.Left = Button2.Left + Button2.Width - 1
        Button24.Left = Button10.Left + Button10.Width - 1
        Button32.Left = Button18.Left + Button18.Width - 1
        ' Storno adds Button24's width to Button32's left edge. Both widths were set to
        ' Newbuttonwidth above, so Storno starts at the fifth column's usual edge: 297 + 100 - 1 =
        ' 396 with a width of 100 and Button2 at 0.
        Storno.Left = Button32.Left + Button24.Width - 1
        ' GegebenButton follows Storno with the same 1-pixel overlap used between full columns.
        GegebenButton.Left = Storno.Left + Storno.Width - 1

        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        PfandPlus.Width = Newbuttonwidth
        BtStorno.Width = Newbuttonwidth
        BtRueckpfand.Width = Newbuttonwidth
        BtGutschein.Width = Newbuttonwidth
        btUnbar.Width = Newbuttonwidth

        ' BtStorno, BtRueckpfand, BtGutschein and btUnbar use the same references as Button10,
        ' Button18, Button26 and Button34, so they line up with columns two to five.
        BtStorno.Left = Button2.Left + Button2.Width - 1
        BtRueckpfand.Left = Button10.Left + Button10.Width - 1
        BtGutschein.Left = Button18.Left + Button18.Width - 1
        btUnbar.Left = Button26.Left + Button26.Width - 1
        ' Thirty pixels are taken off the height before it is split into nine rows. These are the
        ' eight button rows plus the bottom row of PfandPlus, BtStorno, BtRueckpfand, BtGutschein
        ' and btUnbar. As with the width, the quotient is rounded, not truncated.
        Dim Newbuttonheight As Integer = (TabControl1.Size.Height - 30) / 9
        ' Because the height was rounded to nearest, rest lies between -4 and 4 and can be
        ' negative. For a height of 137, 107 / 9 = 11.89, so 12, and rest = 107 - 108 = -1. The
        ' bottom row then gets 11 pixels.
        Dim rest As Integer = (TabControl1.Size.Height - 30) - (9 * Newbuttonheight)

        '1--------------------------------------------------------------inline-1
        Button1.Height = Newbuttonheight
        Button2.Height = Newbuttonheight
        Button3.Height = Newbuttonheight
        Button4.Height = Newbuttonheight
        Button5.Height = Newbuttonheight
        Button6.Height = Newbuttonheight
        Button7.Height = Newbuttonheight
        Button8.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8-Y--------------------END----pfandplus-----------inline-8-Y-----------
        PfandPlus.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        Button2.Top = Button1.Top + Button1.Height - 1
        Button3.Top = Button2.Top + Button1.Height - 1
        Button4.Top = Button3.Top + Button1.Height - 1
        Button5.Top = Button4.Top + Button1.Height - 1
        Button6.Top = Button5.Top + Button1.Height - 1
        Button7.Top = Button6.Top + Button1.Height - 1
        Button8.Top = Button7.Top + Button1.Height - 1

        ' Every bottom-row top is computed from Button8, so all five bottom-row buttons share one
        ' top no matter which block sets them. BtStorno happens to be set in this block and
        ' PfandPlus in the next.
        BtStorno.Top = Button8.Top + Button1.Height - 1

        '2----------------------------------------------------------------inline-2
        Button9.Height = Newbuttonheight
        Button10.Height = Newbuttonheight
        Button11.Height = Newbuttonheight
        Button12.Height = Newbuttonheight
        Button13.Height = Newbuttonheight
        Button14.Height = Newbuttonheight
        Button15.Height = Newbuttonheight
        Button16.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        BtStorno.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button10.Top = Button1.Top + Button1.Height - 1
        Button11.Top = Button2.Top + Button1.Height - 1
        Button12.Top = Button3.Top + Button1.Height - 1
        Button13.Top = Button4.Top + Button1.Height - 1
        Button14.Top = Button5.Top + Button1.Height - 1
        Button15.Top = Button6.Top + Button1.Height - 1
        Button16.Top = Button7.Top + Button1.Height - 1

        ' PfandPlus only needs Button8's top to be final, which it is from column one's block
        ' onward.
        PfandPlus.Top = Button8.Top + Button1.Height - 1
        '3----------------------------------------------------------------inline-3
        Button17.Height = Newbuttonheight
        Button18.Height = Newbuttonheight
        Button19.Height = Newbuttonheight
        Button20.Height = Newbuttonheight
        Button21.Height = Newbuttonheight
        Button22.Height = Newbuttonheight
        Button23.Height = Newbuttonheight
        Button24.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        BtRueckpfand.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button18.Top = Button1.Top + Button1.Height - 1
        Button19.Top = Button2.Top + Button1.Height - 1
        Button20.Top = Button3.Top + Button1.Height - 1
        Button21.Top = Button4.Top + Button1.Height - 1
        Button22.Top = Button5.Top + Button1.Height - 1
        Button23.Top = Button6.Top + Button1.Height - 1
        Button24.Top = Button7.Top + Button1.Height - 1

        BtRueckpfand.Top = Button8.Top + Button1.Height - 1
        '4----------------------------------------------------------------inline-4
        Button25.Height = Newbuttonheight
        Button26.Height = Newbuttonheight
        Button27.Height = Newbuttonheight
        Button28.Height = Newbuttonheight
        Button29.Height = Newbuttonheight
        Button30.Height = Newbuttonheight
        Button31.Height = Newbuttonheight
        Button32.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        BtGutschein.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button26.Top = Button1.Top + Button1.Height - 1
        Button27.Top = Button2.Top + Button1.Height - 1
        Button28.Top = Button3.Top + Button1.Height - 1
        Button29.Top = Button4.Top + Button1.Height - 1
        Button30.Top = Button5.Top + Button1.Height - 1
        Button31.Top = Button6.Top + Button1.Height - 1
        Button32.Top = Button7.Top + Button1.Height - 1

        BtGutschein.Top = Button8.Top + Button1.Height - 1

        '5----------------------------------------------------------------inline-5
        Button33.Height = Newbuttonheight
        Button34.Height = Newbuttonheight
        Button35.Height = Newbuttonheight
        Button36.Height = Newbuttonheight
        Button37.Height = Newbuttonheight
        Button38.Height = Newbuttonheight
        ' Istgleich, btBeleg, Storno and GegebenButton fill column five's rows seven and eight, so
        ' they take the normal row height rather than the bottom-row height.
        Istgleich.Height = Newbuttonheight
        btBeleg.Height = Newbuttonheight
        Storno.Height = Newbuttonheight
        GegebenButton.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        btUnbar.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button34.Top = Button1.Top + Button1.Height - 1
        Button35.Top = Button2.Top + Button1.Height - 1
        Button36.Top = Button3.Top + Button1.Height - 1
        Button37.Top = Button4.Top + Button1.Height - 1
        Button38.Top = Button5.Top + Button1.Height - 1
        Istgleich.Top = Button6.Top + Button1.Height - 1
        btBeleg.Top = Button6.Top + Button1.Height - 1
        ' Storno and GegebenButton both take row eight's top and sit side by side, each half a
        ' column wide.
        Storno.Top = Button7.Top + Button1.Height - 1
        GegebenButton.Top = Button7.Top + Button1.Height - 1
        ' btUnbar completes the bottom row, placed from Button8 like the other four.
        btUnbar.Top = Button8.Top + Button1.Height - 1

        '1--------------------------------------------------------------inline-1
        Button101.Width = Newbuttonwidth
        Button109.Width = Newbuttonwidth
        Button117.Width = Newbuttonwidth
        Button125.Width = Newbuttonwidth
        Button133.Width = Newbuttonwidth

        ' The step adds Button1's width instead of Button101's. Both hold Newbuttonwidth by now,
        ' so the result equals chaining on Button101 itself.
        Button109.Left = Button101.Left + Button1.Width - 1
        Button117.Left = Button109.Left + Button9.Width - 1
        Button125.Left = Button117.Left + Button17.Width - 1
        Button133.Left = Button125.Left + Button25.Width - 1
        '2--------------------------------------------------------------inline-2
        Button102.Width = Newbuttonwidth
        Button110.Width = Newbuttonwidth
        Button118.Width = Newbuttonwidth
        Button126.Width = Newbuttonwidth
        Button134.Width = Newbuttonwidth

        Button110.Left = Button102.Left + Button2.Width - 1
        Button118.Left = Button110.Left + Button10.Width - 1
        Button126.Left = Button118.Left + Button18.Width - 1
        Button134.Left = Button126.Left + Button26.Width - 1
        '3--------------------------------------------------------------inline-3
        Button103.Width = Newbuttonwidth
        Button111.Width = Newbuttonwidth
        Button119.Width = Newbuttonwidth
        Button127.Width = Newbuttonwidth
        Button135.Width = Newbuttonwidth

        ' Button111 is placed from Button102 with Button2's width, so row three of this tab copies
        ' row two's columns as on the first tab.
        Button111.Left = Button102.Left + Button2.Width - 1
        Button119.Left = Button110.Left + Button10.Width - 1
        Button127.Left = Button118.Left + Button18.Width - 1
        Button135.Left = Button126.Left + Button26.Width - 1
        '4--------------------------------------------------------------inline-4
        Button104.Width = Newbuttonwidth
        Button112.Width = Newbuttonwidth
        Button120.Width = Newbuttonwidth
        Button128.Width = Newbuttonwidth
        Button136.Width = Newbuttonwidth

        ' From row four on, the second tab's columns take their left edges from first-tab buttons.
        ' They line up with rows one to three only while Button101 and Button102 share their left
        ' edges with Button1 and Button2.
        Button112.Left = Button2.Left + Button2.Width - 1
        Button120.Left = Button10.Left + Button10.Width - 1
        Button128.Left = Button18.Left + Button18.Width - 1
        Button136.Left = Button26.Left + Button26.Width - 1
        '5--------------------------------------------------------------inline-5
        Button105.Width = Newbuttonwidth
        Button113.Width = Newbuttonwidth
        Button121.Width = Newbuttonwidth
        Button129.Width = Newbuttonwidth
        Button137.Width = Newbuttonwidth

        Button113.Left = Button2.Left + Button2.Width - 1
        Button121.Left = Button10.Left + Button10.Width - 1
        Button129.Left = Button18.Left + Button18.Width - 1
        Button137.Left = Button26.Left + Button26.Width - 1
        '6--------------------------------------------------------------inline-6
        Button106.Width = Newbuttonwidth
        Button114.Width = Newbuttonwidth
        Button122.Width = Newbuttonwidth
        Button130.Width = Newbuttonwidth
        Button138.Width = Newbuttonwidth

        Button114.Left = Button2.Left + Button2.Width - 1
        Button122.Left = Button10.Left + Button10.Width - 1
        Button130.Left = Button18.Left + Button18.Width - 1
        Button138.Left = Button26.Left + Button26.Width - 1
        '7--------------------------------------------------------------inline-7
        Button107.Width = Newbuttonwidth
        Button115.Width = Newbuttonwidth
        Button123.Width = Newbuttonwidth
        Button131.Width = Newbuttonwidth
        btBeleg1.Width = Newbuttonwidth
        Istgleich2.Width = Newbuttonwidth

        Button115.Left = Button2.Left + Button2.Width - 1
        Button123.Left = Button10.Left + Button10.Width - 1
        Button131.Left = Button18.Left + Button18.Width - 1
        btBeleg1.Left = Button26.Left + Button26.Width - 1
        Istgleich2.Left = Button26.Left + Button26.Width - 1
        '8--------------------------------------------------------------inline-8
        Button108.Width = Newbuttonwidth
        Button116.Width = Newbuttonwidth
        Button124.Width = Newbuttonwidth
        Button132.Width = Newbuttonwidth
        Storno2.Width = Newbuttonwidth / 2 + 1
        GegebenButton2.Width = Newbuttonwidth / 2 + 1

        Button116.Left = Button2.Left + Button2.Width - 1
        Button124.Left = Button10.Left + Button10.Width - 1
        Button132.Left = Button18.Left + Button18.Width - 1
        ' Storno2 and GegebenButton2 take their left edges from first-tab controls, Button32 and
        ' Storno. Each lands at the same x as its first-tab counterpart: 396 and 396 + 51 - 1 =
        ' 446 with a width of 100 and Button2 at 0.
        Storno2.Left = Button32.Left + Button24.Width - 1
        GegebenButton2.Left = Storno.Left + Storno.Width - 1

        '8------------END----pfandplus-----------inline-8-----------8---------pfandplus-----inline-8-----------
        PfandPlus2.Width = Newbuttonwidth
        btStorno2.Width = Newbuttonwidth
        BtRueckpfand2.Width = Newbuttonwidth
        btGutschein2.Width = Newbuttonwidth
        btUnbar1.Width = Newbuttonwidth

        btStorno2.Left = Button2.Left + Button2.Width - 1
        BtRueckpfand2.Left = Button10.Left + Button10.Width - 1
        btGutschein2.Left = Button18.Left + Button18.Width - 1
        btUnbar1.Left = Button26.Left + Button26.Width - 1

        '1--------------------------------------------------------------inline-1
        Button101.Height = Newbuttonheight
        Button102.Height = Newbuttonheight
        Button103.Height = Newbuttonheight
        Button104.Height = Newbuttonheight
        Button105.Height = Newbuttonheight
        Button106.Height = Newbuttonheight
        Button107.Height = Newbuttonheight
        Button108.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8-----------------------END----pfandplus-----------inline-8-----------
        PfandPlus2.Height = Newbuttonheight + rest
        ''-------Y----------2neue-Spalte---------------inline-Y-2--3-4-5-6-7-8----
        Button102.Top = Button1.Top + Button1.Height
        ' A full height is added to a first-tab row that already overlaps by one pixel, so
        ' consecutive second-tab rows still overlap by one. Rows one and two meet edge to edge
        ' when Button101 shares Button1's top.
        Button103.Top = Button2.Top + Button1.Height
        Button104.Top = Button3.Top + Button1.Height
        Button105.Top = Button4.Top + Button1.Height
        Button106.Top = Button5.Top + Button1.Height
        Button107.Top = Button6.Top + Button1.Height
        Button108.Top = Button7.Top + Button1.Height

        ' With the height-500 example, btStorno2 starts at 357 + 52 = 409 and, being 54 tall, ends
        ' at 463, one pixel below the first tab's bottom row.
        btStorno2.Top = Button8.Top + Button1.Height

        '2----------------------------------------------------------------inline-2
        Button109.Height = Newbuttonheight
        Button110.Height = Newbuttonheight
        Button111.Height = Newbuttonheight
        Button112.Height = Newbuttonheight
        Button113.Height = Newbuttonheight
        Button114.Height = Newbuttonheight
        Button115.Height = Newbuttonheight
        Button116.Height = Newbuttonheight
        '8------------END--2--pfandplus-----------inline-8-Y---------2----------END----pfandplus-----------inline-8-Y-----------
        btStorno2.Height = Newbuttonheight + rest

        ''-------Y----------2neue-Spalte---------------inline-Y-2--3-4-5-6-7-8----
        ''X2
        Button110.Top = Button1.Top + Button1.Height
        Button111.Top = Button2.Top + Button1.Height
        Button112.Top = Button3.Top + Button1.Height
        Button113.Top = Button4.Top + Button1.Height
        Button114.Top = Button5.Top + Button1.Height
        Button115.Top = Button6.Top + Button1.Height
        Button116.Top = Button7.Top + Button1.Height

        PfandPlus2.Top = Button8.Top + Button1.Height
        '3----------------------------------------------------------------inline-3
        Button117.Height = Newbuttonheight
        Button118.Height = Newbuttonheight
        Button119.Height = Newbuttonheight
        Button120.Height = Newbuttonheight
        Button121.Height = Newbuttonheight
        Button122.Height = Newbuttonheight
        Button123.Height = Newbuttonheight
        Button124.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8-Y----3-----inline-8-Y-----------
        BtRueckpfand2.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-3--4-5-6-7----
        ''X2
        Button118.Top = Button1.Top + Button1.Height
        Button119.Top = Button2.Top + Button1.Height
        Button120.Top = Button3.Top + Button1.Height
        Button121.Top = Button4.Top + Button1.Height
        Button122.Top = Button5.Top + Button1.Height
        Button123.Top = Button6.Top + Button1.Height
        Button124.Top = Button7.Top + Button1.Height

        BtRueckpfand2.Top = Button8.Top + Button1.Height
        '4----------------------------------------------------------------inline-4
        Button125.Height = Newbuttonheight
        Button126.Height = Newbuttonheight
        Button127.Height = Newbuttonheight
        Button128.Height = Newbuttonheight
        Button129.Height = Newbuttonheight
        Button130.Height = Newbuttonheight
        Button131.Height = Newbuttonheight
        Button132.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8-Y--------------------END----pfandplus-----------inline-8-Y-----------
        btGutschein2.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button126.Top = Button1.Top + Button1.Height
        Button127.Top = Button2.Top + Button1.Height
        Button128.Top = Button3.Top + Button1.Height
        Button129.Top = Button4.Top + Button1.Height
        Button130.Top = Button5.Top + Button1.Height
        Button131.Top = Button6.Top + Button1.Height
        Button132.Top = Button7.Top + Button1.Height

        btGutschein2.Top = Button8.Top + Button1.Height

        '5----------------------------------------------------------------inline-5
        Button133.Height = Newbuttonheight
        Button134.Height = Newbuttonheight
        Button135.Height = Newbuttonheight
        Button136.Height = Newbuttonheight
        Button137.Height = Newbuttonheight
        Button138.Height = Newbuttonheight
        Istgleich2.Height = Newbuttonheight
        btBeleg1.Height = Newbuttonheight
        Storno2.Height = Newbuttonheight
        GegebenButton2.Height = Newbuttonheight
        '8------------END----pfandplus-----------inline-8--------------------END----pfandplus-----------inline-8-----------
        btUnbar1.Height = Newbuttonheight + rest

        ''-------Y----------1neue-Spalte---------------inline-Y-1--2-3-4-5-6-7----
        ''X2
        Button134.Top = Button1.Top + Button1.Height
        Button135.Top = Button2.Top + Button1.Height
        Button136.Top = Button3.Top + Button1.Height
        Button137.Top = Button4.Top + Button1.Height
        Button138.Top = Button5.Top + Button1.Height
        ' Istgleich2 and btBeleg1 share row seven's top, one pixel below Istgleich. With the
        ' matching width and left set earlier, they cover the same rectangle.
        Istgleich2.Top = Button6.Top + Button1.Height
        btBeleg1.Top = Button6.Top + Button1.Height
        Storno2.Top = Button7.Top + Button1.Height
        GegebenButton2.Top = Button7.Top + Button1.Height
        ' As on the first tab, all five bottom-row buttons of this tab share one top taken from
        ' Button8, here without the one-pixel overlap.
        btUnbar1.Top = Button8.Top + Button1.Height

    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose runs in Finally, so the form is released even if disposing the
        ' component container throws. The Nothing check covers a form whose container was never
        ' created.
        Try
            ' Under the standard Dispose pattern, disposing is False on the finalizer path. The
            ' container is then left untouched and only the base call runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
