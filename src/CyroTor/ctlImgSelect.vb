' A Windows Forms control that shows an image at its natural size and lets the user pick, drag and
' reshape rectangle or polygon areas held in a list of clsPointItem, and add or delete polygon
' vertices. Every change is rendered by DrawSelectArea into an off-screen bitmap that is also
' copied straight to the screen; Paint only replays that bitmap. The mouse and key handlers share
' an edited-area index, an edited-vertex index (where POINT_SELECT_ALL means the whole selection),
' an anchor point and two flags. MovePoint changes coordinates and sets the change flag.
' DecisionPoint must follow it to validate through ValidSelectArea and raise ChangeSelectPoint.
Imports System.IO
Imports BriviRen
Imports BriviRen.clsCommon
Imports BriviRen.clsLogWriter

Namespace CyroTor
''' <summary>
''' Selection state lives in fields. m_intEditAreaIndex is the list position of the one area under
''' edit, or -1. m_intEditPointIndex is a vertex index, -1 for none, or POINT_SELECT_ALL for the
''' whole selection. m_ptEditPoint is the drag anchor. m_blnSelected is set only by a MouseDown that
''' grabs something and is cleared by MouseUp.
''' </summary>
Public Class ctlImgSelect

#Region "定数定義"

    ''' <summary>モジュールID</summary>
    ''' <remarks></remarks>
    Private Const MODULE_ID As String = "ctlImgSelect"
    ''' <summary>モジュール名</summary>
    ''' <remarks></remarks>
    Private Const MODULE_NM As String = "Image Select Control"
    ''' <summary>ポイント描画位置補正値</summary>
    ''' <remarks></remarks>
    Private Const POINT_DRAW_POS As Integer = 2
    ''' <summary>ポイント描画サイズ</summary>
    ''' <remarks></remarks>
    Private Const POINT_DRAW_SIZE As Integer = 5
    ''' <summary>ポイント選択位置補正値</summary>
    ''' <remarks></remarks>
    Private Const POINT_SELECT_POS As Integer = 4
    ''' <summary>ポイント選択サイズ</summary>
    ''' <remarks></remarks>
    Private Const POINT_SELECT_SIZE As Integer = 9
    ''' <summary>ポイント選択値：全ポイント</summary>
    ''' <remarks></remarks>
    Private Const POINT_SELECT_ALL As Integer = -9999999

#End Region

#Region "イベント"

    ''' <summary>選択範囲変更イベント</summary>
    ''' <remarks></remarks>
    Public Event ChangeSelectArea(ByVal sender As Object, ByVal e As SelectAreaArgs)

    ''' <summary>選択ポイント変更イベント</summary>
    ''' <remarks></remarks>
    Public Event ChangeSelectPoint(ByVal sender As Object, ByVal e As ChangePointArgs)

#End Region

#Region "列挙体"

    ''' <summary>選択モード列挙</summary>
    ''' <remarks></remarks>
    Public Enum SelectModeType
        ''' <summary>選択モード：矩形</summary>
        ''' <remarks></remarks>
        [Rectangle] = 0

        ''' <summary>選択モード：多角形</summary>
        ''' <remarks></remarks>
        [Polygon] = 1
    End Enum

    ''' <summary>編集モード列挙</summary>
    ''' <remarks></remarks>
    Public Enum EditModeType
        ''' <summary>編集モード：ポイント移動</summary>
        ''' <remarks></remarks>
        [MovePoint] = 0

        ''' <summary>編集モード：エリア移動</summary>
        ''' <remarks></remarks>
        [Move] = 1

        ''' <summary>編集モード：ポイント追加</summary>
        ''' <remarks></remarks>
        [AddPoint] = 2

        ''' <summary>編集モード：ポイント削除</summary>
        ''' <remarks></remarks>
        [DelPoint] = 3
    End Enum

#End Region

#Region "メンバ変数"

    ''' <summary>イメージファイル</summary>
    ''' <remarks></remarks>
    Protected m_strImgFile As String

    ''' <summary>元イメージ</summary>
    ''' <remarks></remarks>
    Protected m_bmpOriginal As Bitmap

    ''' <summary>描画イメージ</summary>
    ''' <remarks></remarks>
    Protected m_bmpDraw As Bitmap

    ''' <summary>選択矩形</summary>
    ''' <remarks></remarks>
    Protected m_objSelPoints As List(Of clsPointItem)

    ''' <summary>選択モード</summary>
    ''' <remarks></remarks>
    Protected m_intSelMode As SelectModeType

    ''' <summary>編集モード</summary>
    ''' <remarks></remarks>
    Protected m_intEditMode As EditModeType

    ''' <summary>選択フラグ</summary>
    ''' <remarks></remarks>
    Protected m_blnSelected As Boolean

    ''' <summary>選択線色</summary>
    ''' <remarks></remarks>
    Protected m_clrLineColor As Color

    ''' <summary>描画フラグ</summary>
    ''' <remarks></remarks>
    Protected m_blnDrawFlag As Boolean

    ''' <summary>入力キー</summary>
    ''' <remarks></remarks>
    Protected m_intDownKey As Keys

    ''' <summary>編集対象選択エリアインデックス</summary>
    ''' <remarks>(0～)</remarks>
    Protected m_intEditAreaIndex As Integer

    ''' <summary>編集対象選択ポイントインデックス</summary>
    ''' <remarks>(0～)</remarks>
    Protected m_intEditPointIndex As Integer

    ''' <summary>編集対象ポイント</summary>
    ''' <remarks></remarks>
    Protected m_ptEditPoint As Point

    ''' <summary>ポイント変更フラグ</summary>
    ''' <remarks></remarks>
    Protected m_blnChangePoint As Boolean

#End Region

#Region "コンストラクタ"

    ''' <summary>ctlImgSelectコントロールコンストラクタ処理</summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        '初期化
        Me.m_strImgFile = ""
        Me.m_bmpOriginal = Nothing
        ' Starts with an empty list rather than Nothing. Every loop over the areas, and the
        ' Nothing branch of SelectPoints that clears this list, therefore work before any caller
        ' assigns one.
        Me.m_objSelPoints = New List(Of clsPointItem)
        Me.m_intSelMode = SelectModeType.Rectangle
        Me.m_blnSelected = False
        Me.m_intDownKey = Keys.None
        Me.m_intEditMode = EditModeType.MovePoint
        ' Both edit indexes start at -1, which every handler reads as no area and no vertex under
        ' edit. POINT_SELECT_ALL in the vertex index instead means the whole selection is the
        ' target.
        Me.m_intEditAreaIndex = -1
        Me.m_intEditPointIndex = -1
        Me.m_ptEditPoint = Point.Empty
        Me.m_clrLineColor = Color.Red
        ' Drawing is on from the start, so each property setter repaints at once until a caller
        ' turns DrawFlag off to batch changes.
        Me.m_blnDrawFlag = True
        Me.m_blnChangePoint = False

        ' The back buffer matches the control's current size. SizeChanged replaces it whenever the
        ' size changes, and every later render goes into it first.
        Me.m_bmpDraw = New Bitmap(Size.Width, Size.Height)

        Dim g As Graphics = Graphics.FromImage(m_bmpDraw)

        ' The buffer starts dark grey, the same background DrawSelectArea paints under the image,
        ' so the control looks the same before any image is loaded.
        g.FillRectangle(Brushes.DarkGray, 0, 0, Size.Width, Size.Height)

        ' The Graphics wraps a GDI+ resource, so it is disposed as soon as the fill is done.
        g.Dispose()
        g = Nothing

    End Sub

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' 選択対象イメージファイル(Static)
    ''' </summary>
    ''' <value>選択対象イメージファイル</value>
    ''' <returns>選択対象イメージファイル</returns>
    ''' <remarks></remarks>
    Public Property ImageFile() As String
        Get
            Return m_strImgFile
        End Get
        Set(ByVal value As String)
            ' The path is stored before loading, so the getter returns the new name even when the
            ' load below fails and the exception is raised.
            m_strImgFile = value

            Try

                ' The previous image is released first. If the new path does not exist, the
                ' control keeps no image and only the grey background and the areas are drawn.
                If Not IsNothing(m_bmpOriginal) Then
                    m_bmpOriginal.Dispose()
                    m_bmpOriginal = Nothing
                End If

                If System.IO.File.Exists(m_strImgFile) Then
                    ' A Bitmap built from a file keeps that file open until the bitmap is
                    ' disposed, which happens on the next assignment of this property.
                    m_bmpOriginal = New Bitmap(m_strImgFile)
                End If

                ' Redrawing at once shows the new image without waiting for a Paint; with DrawFlag
                ' off the screen does not change yet.
                DrawSelectArea()

            Catch ex As Exception
                ' Every failure here, whether from disposing, loading or drawing, is rewrapped
                ' with the requested file name so the caller sees which file could not be shown.
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L01]イメージファイル読み込み失敗　ファイル名[{0}]", value), ex)
            End Try

        End Set
    End Property

    ''' <summary>選択ポイント情報取得/設定</summary>
    ''' <value>選択ポイント情報</value>
    ''' <returns>選択ポイント情報</returns>
    ''' <remarks></remarks>
    Public Property SelectPoints() As List(Of clsPointItem)
        Get
            Return Me.m_objSelPoints
        End Get
        Set(ByVal value As List(Of clsPointItem))

            Try

                ' Nothing empties the list the control already holds instead of dropping it.
                ' Because an assigned list is kept by reference, a list the caller passed in
                ' earlier is emptied as well.
                If IsNothing(value) Then
                    '設定値にNothingを指定された場合は編集用インデックスの情報を初期化する
                    m_intEditAreaIndex = -1
                    m_intEditPointIndex = -1
                    m_ptEditPoint = Point.Empty

                    Me.m_objSelPoints.Clear()
                Else
                    ' The caller's list is kept by reference. Later edits in this control change
                    ' that same list. A vertex picked in the old list is no longer picked.
                    Me.m_objSelPoints = value
                    m_intEditPointIndex = -1
                End If

                ' The edit area is recomputed from the items' Selected flags. With exactly one
                ' selected item it becomes that item's index; with none it stays -1.
                Dim intSelCount As Integer = 0

                Me.m_intEditAreaIndex = -1

                For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                    If Me.m_objSelPoints(i).Selected Then
                        Me.m_intEditAreaIndex = i
                        intSelCount += 1
                    End If
                Next

                ' Two or more selected items switch to multi-selection: there is no single edit
                ' area, and the vertex index becomes POINT_SELECT_ALL, so drawing shows black
                ' handles on every selected item. For example, items 0 and 2 selected give a count
                ' of 2, area -1 and point POINT_SELECT_ALL.
                If intSelCount > 1 Then
                    Me.m_intEditPointIndex = POINT_SELECT_ALL
                    Me.m_intEditAreaIndex = -1
                End If

                ' The repaint shows the new list and selection at once, subject to DrawFlag.
                DrawSelectArea()

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L18]選択ポイント設定処理失敗"), ex)
            End Try

        End Set
    End Property

    ''' <summary>選択モード情報取得/設定</summary>
    ''' <value>選択モード情報</value>
    ''' <returns>選択モード情報</returns>
    ''' <remarks></remarks>
    Public Property SelectMode() As SelectModeType
        Get
            Return Me.m_intSelMode
        End Get
        Set(ByVal value As SelectModeType)

            Try

                ' Only the change from Polygon to Rectangle needs work. Rectangle editing in
                ' MovePoint and DecisionPoint assumes four corners in the order top-left,
                ' top-right, bottom-right, bottom-left. Every other change just stores the new
                ' mode.
                If Me.m_intSelMode = SelectModeType.Polygon And _
                   value = SelectModeType.Rectangle Then

                    '多角形 -> 矩形へのモード変更の場合は選択エリアが直交する矩形ポイントとなるように補正する
                    If Me.m_intEditAreaIndex >= 0 Then
                        ' Only the area under edit is converted; other polygons in the list keep
                        ' their points. Width and Height minus one give the last pixel inside, so
                        ' a bound of X 10, Y 20, Width 30, Height 40 becomes (10,20), (39,20),
                        ' (39,59), (10,59).
                        Dim rectBound As Rectangle = Me.m_objSelPoints(Me.m_intEditAreaIndex).SelectAreaBound

                        Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Clear()
                        Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(rectBound.X, _
                                                                                      rectBound.Y))
                        Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(rectBound.X + rectBound.Width - 1, _
                                                                                      rectBound.Y))
                        Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(rectBound.X + rectBound.Width - 1, _
                                                                                      rectBound.Y + rectBound.Height - 1))
                        Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(rectBound.X, _
                                                                                      rectBound.Y + rectBound.Height - 1))
                    End If

                    ' Any vertex index or anchor refers to the old point layout, so both are
                    ' cleared and any drag in progress is ended before redrawing.
                    m_intEditPointIndex = -1
                    m_ptEditPoint = Point.Empty
                    Me.m_blnSelected = False

                    Me.DrawSelectArea()

                End If

                ' The mode is stored after the conversion, so a failure above leaves the old mode
                ' in place.
                m_intSelMode = value

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L19]選択モード設定処理失敗"), ex)
            End Try

        End Set
    End Property

    ''' <summary>編集モード情報取得/設定</summary>
    ''' <value>編集モード</value>
    ''' <returns>編集モード</returns>
    ''' <remarks></remarks>
    Public Property EditMode() As EditModeType
        Get
            Return Me.m_intEditMode
        End Get
        Set(ByVal value As EditModeType)

            Try

                ' Switching to either move mode drops the edit area, so the next MouseDown has to
                ' pick an area again. AddPoint and DelPoint keep the current area.
                If value = EditModeType.Move Or _
                   value = EditModeType.MovePoint Then
                    'エリア移動/ポイント移動の場合は編集対象選択エリアインデックスを初期化する
                    Me.m_intEditAreaIndex = -1
                End If

                ' Move targets the whole selection, so the vertex index becomes POINT_SELECT_ALL
                ' and drawing shows black handles on every selected item. Every other mode starts
                ' with no vertex picked.
                If value = EditModeType.Move Then
                    'エリア移動の場合は編集対象選択ポイントインデックスを(すべて)とする
                    Me.m_intEditPointIndex = POINT_SELECT_ALL
                Else
                    Me.m_intEditPointIndex = -1
                End If

                Me.m_intEditMode = value

                Me.DrawSelectArea()

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L20]編集モード設定処理失敗"), ex)
            End Try

        End Set
    End Property

    ''' <summary>選択状態情報取得/設定</summary>
    ''' <value>選択状態情報</value>
    ''' <returns>選択状態情報</returns>
    ''' <remarks></remarks>
    Default Public Property Selected(ByVal intID As Integer) As Boolean
        Get
            ' Returns the Selected flag of the first item whose ID matches, or False when no item
            ' has that ID.
            Dim blnSelect As Boolean = False

            For Each objPoint As clsPointItem In Me.m_objSelPoints
                If objPoint.ID = intID Then
                    blnSelect = objPoint.Selected
                    Exit For
                End If
            Next

            Return blnSelect
        End Get
        Set(ByVal value As Boolean)

            Try

                ' Setting updates every item that carries the ID. The same pass recounts the
                ' selected items to decide the edit area, by the rule SelectPoints uses.
                Dim intSelCount As Integer = 0
                Me.m_intEditAreaIndex = -1

                For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                    If Me.m_objSelPoints(i).ID = intID Then
                        Me.m_objSelPoints(i).Selected = value
                    End If

                    If Me.m_objSelPoints(i).Selected Then
                        Me.m_intEditAreaIndex = i
                        intSelCount += 1
                    End If
                Next

                '複数エリアが選択されている場合はエリア複数選択状態とする
                If intSelCount > 1 Then
                    Me.m_intEditPointIndex = POINT_SELECT_ALL
                    Me.m_intEditAreaIndex = -1
                End If

                Me.DrawSelectArea()

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L21]選択状態設定処理失敗"), ex)
            End Try

        End Set
    End Property

    ''' <summary>フォトイメージサイズプロパティ(無加工)</summary>
    ''' <value>フォトイメージサイズオブジェクト</value>
    ''' <returns>フォトイメージサイズオブジェクト</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageSize() As Size
        Get
            ' With no image loaded the size is 0 by 0 rather than an exception.
            If IsNothing(Me.m_bmpOriginal) Then
                Return New Size(0, 0)
            Else
                Return Me.m_bmpOriginal.Size
            End If
        End Get
    End Property

    ''' <summary>選択線色情報取得/設定</summary>
    ''' <value>選択線色情報</value>
    ''' <returns>選択線色情報</returns>
    ''' <remarks></remarks>
    Public Property SelectLineColor() As Color
        Get
            Return Me.m_clrLineColor
        End Get
        Set(ByVal value As Color)
            ' The new color is only stored. It appears at the next DrawSelectArea, for example
            ' after the next edit or property change.
            Me.m_clrLineColor = value
        End Set
    End Property

    ''' <summary>
    ''' 選択矩形領域情報
    ''' </summary>
    ''' <value>選択矩形領域情報</value>
    ''' <returns>選択矩形領域情報</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectAreaBound() As Rectangle
        Get
            ' Returns the union of the bounds of all selected items, or Rectangle.Empty when none
            ' is selected. The union is built from inclusive minimum and maximum pixels and turned
            ' back into width and height by adding one.
            Dim rectBound As Rectangle = Rectangle.Empty
            Dim rectTempBound As Rectangle
            Dim intMinX, intMaxX, intMinY, intMaxY As Integer

            Try

                For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                    If Me.m_objSelPoints(i).Selected Then

                        rectTempBound = Me.m_objSelPoints(i).SelectAreaBound

                        ' An Empty result means no selected item has been merged yet, so the first
                        ' one only seeds the limits.
                        If rectBound.Equals(Rectangle.Empty) Then
                            intMinX = rectTempBound.X
                            intMaxX = rectTempBound.X + rectTempBound.Width - 1

                            intMinY = rectTempBound.Y
                            intMaxY = rectTempBound.Y + rectTempBound.Height - 1
                        Else

                            ' For example, bounds (10,10,20,20) and (25,5,10,10) give X 10 to 34
                            ' and Y 5 to 29, so the union is (10,5,25,25).
                            If intMinX > rectTempBound.X Then
                                intMinX = rectTempBound.X
                            End If

                            If intMaxX < rectTempBound.X + rectTempBound.Width - 1 Then
                                intMaxX = rectTempBound.X + rectTempBound.Width - 1
                            End If

                            If intMinY > rectTempBound.Y Then
                                intMinY = rectTempBound.Y
                            End If

                            If intMaxY < rectTempBound.Y + rectTempBound.Height - 1 Then
                                intMaxY = rectTempBound.Y + rectTempBound.Height - 1
                            End If
                        End If

                        ' The rectangle is rebuilt after each merge, which also makes rectBound
                        ' non-empty for the next selected item.
                        rectBound = New Rectangle(intMinX, intMinY, intMaxX - intMinX + 1, intMaxY - intMinY + 1)
                    End If
                Next

                Return rectBound

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L07]選択範囲プロパティ取得処理失敗"), ex)
            End Try

        End Get
    End Property

#End Region

#Region "メソッド"

    ''' <summary>
    ''' ポイントアイテム情報設定
    ''' </summary>
    ''' <param name="objPointsItem">ポイントアイテム情報オブジェクト</param>
    ''' <remarks>指定されたポイントアイテムIDの情報を設定する</remarks>
    Public Sub SetPointsItem(ByVal objPointsItem As clsPointItem)

        ' The item whose ID matches is replaced by objPointsItem.Copy rather than by the argument
        ' itself. With no match nothing is replaced, but the selection is still recounted and
        ' redrawn.
        Try

            Dim intSelCount As Integer = 0

            Me.m_intEditAreaIndex = -1

            For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                If Me.m_objSelPoints(i).ID = objPointsItem.ID Then
                    Me.m_objSelPoints(i) = Nothing

                    Me.m_objSelPoints(i) = objPointsItem.Copy
                End If

                If Me.m_objSelPoints(i).Selected Then
                    Me.m_intEditAreaIndex = i
                    intSelCount += 1
                End If
            Next

            ' As in SelectPoints, more than one selected item means multi-selection with no single
            ' edit area.
            If intSelCount > 1 Then
                Me.m_intEditPointIndex = POINT_SELECT_ALL
                Me.m_intEditAreaIndex = -1
            End If

            DrawSelectArea()

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L23]ポイントアイテム情報設定処理失敗"), ex)
        End Try

    End Sub

    ''' <summary>描画フラグ情報取得/設定</summary>
    ''' <value>描画フラグ</value>
    ''' <returns>描画フラグ</returns>
    ''' <remarks></remarks>
    Public Property DrawFlag() As Boolean
        Get
            Return Me.m_blnDrawFlag
        End Get
        Set(ByVal value As Boolean)
            ' Turning drawing off makes DrawSelectArea return at once, so a caller can make
            ' several changes and draw once. Turning it back on renders everything that changed
            ' meanwhile.
            Try
                '描画フラグを設定する
                Me.m_blnDrawFlag = value

                '描画フラグをONとする場合は選択エリアを描画する
                If Me.m_blnDrawFlag Then
                    DrawSelectArea()
                End If

            Catch ex As Exception
                Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L22]描画フラグ設定処理失敗"), ex)
            End Try
        End Set
    End Property

    ''' <summary>画面再描画処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Try

            ' Paint never renders the areas itself. It replays the last back buffer, so with
            ' DrawFlag off the screen keeps showing the last drawn state.
            If Not IsNothing(m_bmpDraw) Then
                e.Graphics.DrawImage(m_bmpDraw, 0, 0)
            End If

        Catch ex As Exception
            ' Like the other event handlers, this one logs errors and shows them in a message box
            ' rather than rethrowing them.
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L02]画面描画処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001001]\n画面描画に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>選択領域を描画する</summary>
    ''' <remarks></remarks>
    Private Sub DrawSelectArea()

        Dim Gr As Graphics = Nothing

        Try

            ' With drawing off, neither the buffer nor the screen is touched.
            If m_blnDrawFlag = False Then
                Exit Sub
            End If

            ' Each frame is rebuilt from scratch in the back buffer: background, then image, then
            ' every area.
            Gr = Graphics.FromImage(m_bmpDraw)

            Gr.FillRectangle(Brushes.DarkGray, 0, 0, Size.Width, Size.Height)

            If Not IsNothing(m_bmpOriginal) Then
                ' The image is drawn unscaled at the origin, so image pixels, point coordinates
                ' and mouse coordinates share one space. Parts beyond the control are cut off.
                Gr.DrawImage(m_bmpOriginal, 0, 0, m_bmpOriginal.Width, m_bmpOriginal.Height)
            End If

            For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                Dim objPoint As clsPointItem = Me.m_objSelPoints(i)

                ' An item's text is laid out inside its SelectAreaBound and drawn before the
                ' outline, so the outline stays on top of the text.
                If objPoint.Text <> "" Then
                    Using objBrush As New SolidBrush(objPoint.FontColor)
                        Gr.DrawString(objPoint.Text, objPoint.Font, objBrush, objPoint.SelectAreaBound)
                    End Using
                End If

                ' Every area gets an outline in the one line color, selected or not; only selected
                ' areas get handles.
                Using objPen As New Pen(m_clrLineColor)
                    Gr.DrawPolygon(objPen, objPoint.Points.ToArray)
                End Using

                If objPoint.Selected Then
                    ' Handles are circles centred on each point. In a whole-area move all
                    ' handles are black.
                    If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                        For ii As Integer = 0 To objPoint.Points.Count - 1
                            ' Offset 2 and size 5 put the circle's bounding box for a point at
                            ' (100,50) at (98,48), 5 pixels wide and high.
                            Gr.FillEllipse(Brushes.Black, objPoint.Points(ii).X - POINT_DRAW_POS, objPoint.Points(ii).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                            Gr.DrawEllipse(Pens.White, objPoint.Points(ii).X - POINT_DRAW_POS, objPoint.Points(ii).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                        Next
                    ElseIf Me.m_intEditAreaIndex = i Then
                        ' In single-area editing only the edited area gets handles. Its vertices
                        ' are white with a black rim, and the picked vertex is drawn afterwards in
                        ' black so it sits on top.
                        For ii As Integer = 0 To objPoint.Points.Count - 1
                            If ii <> Me.m_intEditPointIndex Then
                                Gr.FillEllipse(Brushes.White, objPoint.Points(ii).X - POINT_DRAW_POS, objPoint.Points(ii).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                                Gr.DrawEllipse(Pens.Black, objPoint.Points(ii).X - POINT_DRAW_POS, objPoint.Points(ii).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                            End If
                        Next

                        If Me.m_intEditPointIndex >= 0 And _
                           Me.m_intEditPointIndex < objPoint.Points.Count Then
                            ' The range test before this skips the highlight when the vertex index
                            ' is -1, POINT_SELECT_ALL or not below the current point count.
                            Gr.FillEllipse(Brushes.Black, objPoint.Points(Me.m_intEditPointIndex).X - POINT_DRAW_POS, objPoint.Points(Me.m_intEditPointIndex).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                            Gr.DrawEllipse(Pens.White, objPoint.Points(Me.m_intEditPointIndex).X - POINT_DRAW_POS, objPoint.Points(Me.m_intEditPointIndex).Y - POINT_DRAW_POS, POINT_DRAW_SIZE, POINT_DRAW_SIZE)
                        End If
                    End If
                End If
            Next

            ' The buffer's Graphics is released before the screen one is created. The frame is
            ' then copied straight onto the control instead of waiting for a Paint, so drags
            ' update while the mouse moves.
            Gr.Dispose()
            Gr = Nothing

            Gr = Me.CreateGraphics

            Gr.DrawImage(m_bmpDraw, 0, 0)

            Gr.Dispose()
            Gr = Nothing

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L03]選択矩形描画処理失敗"), ex)
        Finally
            ' The Finally only matters when an exception left a Graphics open. Any error from
            ' disposing it is ignored, so the exception being rethrown is the one from drawing.
            Try
                If Not IsNothing(Gr) Then
                    Gr.Dispose()
                    Gr = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Sub

    ''' <summary>コントロールサイズ変更処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try

            ' A bitmap's size is fixed, so the old buffer is released and a new one of the new
            ' size is made, and the full frame is drawn again.
            If Not IsNothing(m_bmpDraw) Then
                m_bmpDraw.Dispose()
                m_bmpDraw = Nothing
            End If

            ' When DrawFlag is off, the new buffer stays unpainted until drawing is turned on
            ' again.
            m_bmpDraw = New Bitmap(Size.Width, Size.Height)

            DrawSelectArea()

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L04]コントロールサイズ変更イベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001002]\n画面サイズ変更処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>マウスクリック処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Try

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L06]マウスクリックイベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001004]\nマウスクリックイベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>マウス移動処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Try

            ' Dragging only acts while the left button is held and MouseDown has set
            ' m_blnSelected. MouseUp clears that flag, so moving without a grabbing press does
            ' nothing.
            Select Case Me.m_intEditMode
                Case EditModeType.MovePoint, _
                     EditModeType.AddPoint

                    'ポイント移動/追加の場合

                    If Me.m_intEditPointIndex >= 0 Or _
                       Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                        'マウス移動中の場合は選択矩形を移動する
                        If (e.Button And MouseButtons.Left) <> 0 Then
                            If m_blnSelected Then
                                ' For a single vertex the anchor stays at the vertex's position at
                                ' press time. DecisionPoint uses it to put the vertex back if the
                                ' result is invalid.
                                Me.MovePoint(e.X, e.Y)

                                If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                                    ' For a whole-area move, MovePoint uses the offset from the
                                    ' anchor, so the anchor follows the cursor after each step.
                                    ' Pressing at (50,50) and moving to (53,48) shifts the
                                    ' selection by (3,-2), and the next offset is measured from
                                    ' (53,48).
                                    m_ptEditPoint = e.Location
                                End If

                                DrawSelectArea()

                            End If
                        End If
                    End If

                ' In Move mode, MouseDown sets POINT_SELECT_ALL whenever it grabs an area, so only
                ' the whole-area branch of MovePoint runs here.
                Case EditModeType.Move

                    'エリア移動の場合

                    If (e.Button And MouseButtons.Left) <> 0 Then
                        If m_blnSelected Then
                            Call Me.MovePoint(e.X, e.Y)

                            ' If MovePoint refused the step because it would leave the control,
                            ' the anchor still advances, so that part of the drag is dropped
                            ' rather than made up later.
                            m_ptEditPoint = e.Location

                            DrawSelectArea()

                        End If
                    End If
            End Select


        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L05]マウス移動イベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001003]\nマウス移動イベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>マウスダブルクリック処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Try

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L09]マウスダブルクリックイベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001005]\nマウスダブルクリックイベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>マウスダウン処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        Try

            Select Case Me.m_intEditMode
                ' Each left press in the point modes first forgets the picked vertex and the drag
                ' flag, then hit-tests the areas' outlines. The old area index is kept to detect a
                ' change and to keep an area that is already being edited.
                Case EditModeType.MovePoint, _
                     EditModeType.AddPoint, _
                     EditModeType.DelPoint

                    'ポイント移動/追加/削除の場合

                    If (e.Button And MouseButtons.Left) <> 0 Then
                        Dim blnDraw As Boolean = False

                        'ポイント選択情報を初期化
                        Me.m_intEditPointIndex = -1
                        Me.m_ptEditPoint = Point.Empty
                        Me.m_blnSelected = False

                        Dim intOldIndex As Integer = Me.m_intEditAreaIndex

                        If Me.m_blnSelected = False Then

                            'ポイントが選択されていない場合

                            Me.m_intEditAreaIndex = -1
                            'カーソル位置が選択エリアと交差しているかを検証し
                            '交差している選択エリアを移動対象エリアとしてインデックスを保存する
                            For i As Integer = 0 To Me.m_objSelPoints.Count - 1

                                ' SearchNearPoint tests the outline only, so clicking inside an
                                ' area far from its edges does not pick it. A hit makes the area
                                ' the edit target in whole-area mode, with the anchor at the
                                ' cursor, and marks it selected.
                                If Me.SearchNearPoint(e.X, e.Y, Me.m_objSelPoints(i).Points.ToArray()) >= 0 Then
                                    Me.m_intEditAreaIndex = i

                                    'ポイントを全ポイント選択とする(エリア移動用)
                                    Me.m_intEditPointIndex = POINT_SELECT_ALL
                                    Me.m_ptEditPoint = e.Location

                                    Me.m_blnSelected = True

                                    If Me.m_objSelPoints(i).Selected = False Then
                                        Me.m_objSelPoints(i).Selected = True

                                        blnDraw = True
                                    End If

                                    '多角形選択時に複数ポリゴンが交差している場合は最初に見つかった選択エリアをずっと選択する
                                    If intOldIndex = Me.m_intEditAreaIndex Then
                                        ' Without this stop a later hit overrides an earlier one,
                                        ' so among overlapping outlines the last in list order
                                        ' wins unless the area already being edited is among them.
                                        ' Every hit area is marked selected along the way; the
                                        ' others are deselected further down only when blnDraw is
                                        ' set.
                                        Exit For
                                    End If
                                End If
                            Next

                            If Me.m_intEditAreaIndex < 0 And Not Me.m_intEditAreaIndex = intOldIndex Then
                                ' Clicking away from every outline after an area was being edited
                                ' reports -1 so listeners can clear their selection. The items'
                                ' Selected flags are not cleared here.
                                RaiseEvent ChangeSelectArea(Me, New SelectAreaArgs(-1))
                            End If
                        End If

                        ' Within the picked area, the first vertex whose 10-by-10 box holds the
                        ' cursor becomes the target. POINT_SELECT_POS 4 and POINT_SELECT_SIZE 9
                        ' give X from x-4 to x+5, so a vertex at (100,50) is hit from X 96 to 105
                        ' and Y 46 to 55.
                        If Me.m_intEditAreaIndex >= 0 Then

                            'カーソル位置近辺のポイントを取得
                            For i As Integer = 0 To Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Count - 1
                                If e.X >= Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(i).X - POINT_SELECT_POS And _
                                   e.X <= Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(i).X - POINT_SELECT_POS + POINT_SELECT_SIZE And _
                                   e.Y >= Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(i).Y - POINT_SELECT_POS And _
                                   e.Y <= Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(i).Y - POINT_SELECT_POS + POINT_SELECT_SIZE Then

                                    'カーソル位置が選択エリア上に存在するポイントと交差している場合はポイント移動対象とする
                                    Me.m_intEditPointIndex = i
                                    ' The anchor is the vertex itself, not the cursor, so a later
                                    ' invalid drag can be put back exactly.
                                    Me.m_ptEditPoint = Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(i)
                                    Me.m_blnSelected = True
                                    blnDraw = True
                                    Exit For
                                End If
                            Next

                            '選択モードにより処理切り分け
                            Select Case Me.m_intSelMode
                                ' In rectangle mode, AddPoint and DelPoint clear the drag flag
                                ' after picking, so the area can be highlighted but not dragged,
                                ' and rectangles keep exactly four corners.
                                Case SelectModeType.Rectangle
                                    '選択エリアが矩形の場合
                                    If Me.m_intEditMode = EditModeType.AddPoint Or _
                                       Me.m_intEditMode = EditModeType.DelPoint Then
                                        'ポイント追加/削除の場合
                                        '該当の矩形を一旦キャンセルする
                                        Me.m_blnSelected = False
                                    End If

                                ' In polygon mode, holding D or A as the last key pressed acts
                                ' like DelPoint or AddPoint in any point mode, since KeyDown
                                ' stores the key and KeyUp clears it.
                                Case SelectModeType.Polygon
                                    '選択エリアが多角形の場合

                                    If Me.m_intEditPointIndex >= 0 Then
                                        ' A vertex hit deletes that vertex through DeletePoint,
                                        ' which refuses when the polygon has three points or the
                                        ' result would be invalid. DecisionPoint then raises
                                        ' ChangeSelectPoint only if a deletion changed the points.
                                        If Me.m_intEditMode = EditModeType.DelPoint Or _
                                           Me.m_intDownKey = Keys.D Then
                                            'ポイント削除モードまたはDキー押下中に既存ポイントをクリックしていればポイント削除とする

                                            '選択されたポイントを削除する
                                            If Me.DeletePoint Then

                                                '選択ポイント更新イベント発生
                                                Call DecisionPoint()

                                            End If

                                            ' Clearing the drag flag stops the following mouse
                                            ' moves from dragging the neighbouring vertex that
                                            ' DeletePoint made current.
                                            Me.m_blnSelected = False
                                        End If
                                    Else
                                        ' With no vertex hit, the index still holds
                                        ' POINT_SELECT_ALL from the outline test. AddPoint inserts
                                        ' a vertex at the cursor on the nearby edge and makes it
                                        ' the target, and because the drag flag stays set, the
                                        ' same press can drag the new vertex.
                                        If Me.m_intEditMode = EditModeType.AddPoint Or _
                                           Me.m_intDownKey = Keys.A Then
                                            'ポイント追加モードの場合、既存ポイントをクリックしていなければポイント追加とする

                                            '該当座標にポイントを追加する
                                            If Me.AddPoint(e.X, e.Y) Then

                                                '選択ポイント更新イベント発生
                                                DecisionPoint()

                                                blnDraw = True

                                            End If
                                        End If
                                    End If
                            End Select

                            ' After a pick or insertion, every other item is deselected so only
                            ' the edited area stays selected. ChangeSelectArea reports the new ID
                            ' if the edited area changed.
                            If blnDraw Then
                                '対象ポイントを選択モードにする
                                For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                                    If Me.m_intEditAreaIndex <> i Then
                                        Me.m_objSelPoints(i).Selected = False
                                    End If
                                Next

                                If Not Me.m_intEditAreaIndex = intOldIndex Then
                                    RaiseEvent ChangeSelectArea(Me, New SelectAreaArgs(Me.m_objSelPoints(Me.m_intEditAreaIndex).ID))
                                End If
                            End If
                        End If
                    End If

                ' Move mode repeats the outline test but never deselects other items. Areas
                ' clicked one after another therefore stay selected and move together, since
                ' MovePoint shifts every selected item.
                Case EditModeType.Move
                    'エリア移動の場合

                    Dim intOldIndex As Integer = Me.m_intEditAreaIndex
                    'カーソル位置が選択エリアと交差しているかを検証し
                    '交差している選択エリアを移動対象エリアとしてインデックスを保存する
                    Me.m_intEditAreaIndex = -1

                    For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                        If Me.SearchNearPoint(e.X, e.Y, Me.m_objSelPoints(i).Points.ToArray()) >= 0 Then
                            Me.m_intEditAreaIndex = i
                            'ポイントを全ポイント選択とする(エリア移動用)
                            Me.m_intEditPointIndex = POINT_SELECT_ALL
                            Me.m_ptEditPoint = e.Location
                            Me.m_blnSelected = True
                            If Me.m_objSelPoints(i).Selected = False Then
                                Me.m_objSelPoints(i).Selected = True
                            End If
                            '多角形選択時に複数ポリゴンが交差している場合は最初に見つかった選択エリアをずっと選択する
                            If intOldIndex = Me.m_intEditAreaIndex Then
                                Exit For
                            End If
                        End If
                    Next

                    ' Unlike the point modes, Move reports every change of the edited area, both
                    ' to -1 and to a new ID.
                    If Not Me.m_intEditAreaIndex = intOldIndex Then
                        If Me.m_intEditAreaIndex < 0 Then
                            RaiseEvent ChangeSelectArea(Me, New SelectAreaArgs(-1))
                        Else
                            RaiseEvent ChangeSelectArea(Me, New SelectAreaArgs(Me.m_objSelPoints(Me.m_intEditAreaIndex).ID))
                        End If
                    End If
            End Select

            ' The control redraws after every press, whatever the mode or button, so the
            ' highlights match the new state.
            DrawSelectArea()

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L10]マウスボタンダウンイベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001006]\nマウスボタンダウンイベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>マウスアップ処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        Try

            If m_blnSelected And _
            (Me.m_intEditPointIndex >= 0 Or _
             Me.m_intEditPointIndex >= POINT_SELECT_ALL) Then

                ' A press that grabbed something ends here by committing through DecisionPoint.
                ' That call does nothing unless MovePoint set the change flag, so a click with no
                ' drag raises no ChangeSelectPoint.
                DecisionPoint()

                ' The remembered key is cleared after a commit, so the A or D modifier ends with
                ' the drag even if KeyUp has not arrived.
                Me.m_intDownKey = Keys.None
                DrawSelectArea()
            End If

            ' The drag flag is always cleared, so mouse moves do nothing until the next grabbing
            ' press.
            m_blnSelected = False

        Catch ex As Exception
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L11]マウスボタンアップイベント処理失敗"), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001007]\nマウスボタンアップイベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>キープレス処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Arrow keys and Tab are normally taken for focus navigation. Returning True sends them to
        ' KeyDown.
        If (keyData = Keys.Up) Or _
           (keyData = Keys.Down) Or _
           (keyData = Keys.Left) Or _
           (keyData = Keys.Right) Or _
           (keyData = Keys.Tab) Or _
           (keyData = (Keys.Shift Or Keys.Tab)) Then

            Return True
        Else
            Return MyBase.IsInputKey(keyData)
        End If
    End Function

    ''' <summary>キーダウン時処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'ポイント移動対象が存在する場合

            If (Me.m_intEditPointIndex >= 0) Or _
               (Me.m_intEditPointIndex = POINT_SELECT_ALL) Then

                ' Keys work only while one area is being edited and no drag is in progress.
                ' Multi-selection made through SelectPoints, Selected or SetPointsItem has area
                ' -1, so it cannot be nudged from the keyboard.
                If Me.m_intEditAreaIndex >= 0 AndAlso _
                Me.m_blnSelected = False Then
                    'マウスのボタンが押されていない場合にキー操作が発生した場合

                    'キー値によってポイント移動処理を行なう
                    Select Case e.KeyCode
                        Case Keys.Up

                            '上キーが押された場合、ポイントを上へ移動する
                            If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                                ' Each arrow press asks MovePoint for a target one pixel away and
                                ' commits at once. In whole-area mode the anchor is not advanced,
                                ' so every press gives an offset of exactly one pixel from it.
                                Me.MovePoint(Me.m_ptEditPoint.X, Me.m_ptEditPoint.Y - 1)
                            Else
                                ' For a vertex the target is its current position plus one pixel.
                                ' If DecisionPoint rejects the result it falls back to the anchor,
                                ' which still holds the position before this press.
                                Me.MovePoint(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).X, _
                                             Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).Y - 1)
                            End If

                            Call Me.DecisionPoint()

                        Case Keys.Down

                            '下キーが押された場合、ポイントを下へ移動する
                            If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                                Me.MovePoint(Me.m_ptEditPoint.X, Me.m_ptEditPoint.Y + 1)
                            Else
                                Me.MovePoint(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).X, _
                                             Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).Y + 1)
                            End If

                            Call Me.DecisionPoint()

                        Case Keys.Left

                            '左キーが押された場合、ポイントを左へ移動する
                            If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                                Me.MovePoint(Me.m_ptEditPoint.X - 1, Me.m_ptEditPoint.Y)
                            Else
                                Me.MovePoint(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).X - 1, _
                                             Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).Y)
                            End If

                            Call Me.DecisionPoint()

                        Case Keys.Right

                            '右キーが押された場合、ポイントを右へ移動する
                            If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                                Me.MovePoint(Me.m_ptEditPoint.X + 1, Me.m_ptEditPoint.Y)
                            Else
                                Me.MovePoint(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).X + 1, _
                                             Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex).Y)
                            End If

                            Call Me.DecisionPoint()

                        Case Keys.Tab

                            'TAB/SHIFT+TABキーが押された場合はポイント選択対象を変更する

                            If e.Shift Then
                                ' Shift+Tab steps back and wraps from the first vertex to the
                                ' last. From POINT_SELECT_ALL the index goes below zero and also
                                ' lands on the last vertex.
                                Me.m_intEditPointIndex -= 1

                                If Me.m_intEditPointIndex < 0 Then
                                    Me.m_intEditPointIndex = Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Count - 1
                                End If
                            Else
                                ' Tab steps forward and wraps: with four vertices, index 3 becomes
                                ' 4 and is reset to 0.
                                Me.m_intEditPointIndex += 1

                                ' From the whole-area move (POINT_SELECT_ALL) Tab goes to the first vertex.
                                If Me.m_intEditPointIndex < 0 Or _
                                   Me.m_intEditPointIndex >= Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Count Then
                                    Me.m_intEditPointIndex = 0
                                End If
                            End If

                            ' Tab turns a whole-area target into a single vertex and moves the
                            ' anchor onto it, so a later arrow key or Delete acts on that vertex.
                            Me.m_ptEditPoint = Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex)

                    End Select

                    DrawSelectArea()

                End If
            End If

        Catch ex As Exception
            ' The logged key code is the one from the previous KeyDown, because this event's key
            ' is stored only after the Try block.
            Call WriteExceptionLog(New ApplicationException(clsCommon.GetMessage("[JSS_E001L12]キープレスイベント処理失敗　キーコード[{0}]", Me.m_intDownKey.ToString()), ex))

            MessageBox.Show(clsCommon.GetMessage("[JSS_E001008]\nキープレスイベント処理に失敗しました。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The key is remembered whether or not it was handled. MouseDown reads it to treat A and D
        ' as add and delete modifiers, and KeyUp clears it.
        Me.m_intDownKey = e.KeyCode

    End Sub

    ''' <summary>キーアップ時処理</summary>
    ''' <remarks></remarks>
    Private Sub ctlImgSelect_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        '入力キーを初期化
        Me.m_intDownKey = Keys.None

        ' Delete removes the picked vertex only in MovePoint mode, with a real vertex picked and
        ' no drag in progress. DeletePoint refuses rectangles and polygons of three points.
        If Me.m_intEditMode = EditModeType.MovePoint Then

            'ポイント移動モードの場合はDeleteキーでポイントを削除する

            If (Me.m_intEditPointIndex >= 0) And _
               Me.m_blnSelected = False Then
                '移動対象ポイントが設定されている場合

                If Me.m_intEditMode = EditModeType.MovePoint Or _
                    Me.m_intEditMode = EditModeType.DelPoint Then
                    'ポイント移動or削除モードの場合

                    Select Case e.KeyCode
                        Case Keys.Delete

                            '選択されたポイントを削除する
                            If Me.DeletePoint Then

                                Call Me.DecisionPoint()

                            End If

                            ' The control is redrawn even when nothing was deleted.
                            DrawSelectArea()

                    End Select
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' ポイント移動処理
    ''' </summary>
    ''' <param name="intPointX">移動先ポイントX座標</param>
    ''' <param name="intPointY">移動先ポイントY座標</param>
    ''' <remarks>編集対象ポイントを指定座標へ移動させる</remarks>
    Public Sub MovePoint(ByVal intPointX As Integer, ByVal intPointY As Integer)

        Dim objBeforePoint As Point = Point.Empty
        Dim objAfterPoint As Point = Point.Empty
        Dim rectBound As Rectangle = Rectangle.Empty

        Try

            ' Targets outside the control, 0 to Width-1 by 0 to Height-1, are ignored whole, so a
            ' drag past the edge leaves the shape where it last was.
            If intPointX < 0 Or _
               Me.Width - 1 < intPointX Or _
               intPointY < 0 Or _
               Me.Height - 1 < intPointY Then
                Exit Sub
            End If

            Select Case Me.m_intEditMode
                Case EditModeType.MovePoint, _
                     EditModeType.Move, _
                     EditModeType.AddPoint

                    ' A whole-area move shifts every selected item by the offset from the anchor;
                    ' the caller moves the anchor afterwards.
                    If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                        'エリア移動処理

                        'エリアの移動量を求める
                        Dim intPosDiffX As Integer = intPointX - Me.m_ptEditPoint.X
                        Dim intPosDiffY As Integer = intPointY - Me.m_ptEditPoint.Y

                        ' The bound is the union of all selected items, so the move is refused for
                        ' all of them if any would leave the control. With Width 200 and a union
                        ' from X 150, 40 wide, an offset of +10 gives a right edge of 200 and is
                        ' allowed; +11 gives 201 and is refused.
                        rectBound = Me.SelectAreaBound

                        For Each objPoint As clsPointItem In Me.m_objSelPoints
                            If objPoint.Selected Then

                                '移動先がエリアを超える場合は移動させない
                                If rectBound.Left + intPosDiffX < 0 Or _
                                   Me.Width < rectBound.Left + rectBound.Width + intPosDiffX Or _
                                   rectBound.Top + intPosDiffY < 0 Or _
                                   Me.Height < rectBound.Top + rectBound.Height + intPosDiffY Then
                                    ' Every item is tested against the same bound, so a refusal
                                    ' happens at the first selected item, before any point has
                                    ' moved, and nothing is half-moved.
                                    Exit Sub
                                End If

                                For i As Integer = 0 To objPoint.Points.Count - 1
                                    ' Each vertex is shifted by the same offset, which keeps the
                                    ' shape.
                                    objAfterPoint = New Point(objPoint.Points(i).X + intPosDiffX, objPoint.Points(i).Y + intPosDiffY)

                                    objPoint.Points(i) = objBeforePoint
                                    objPoint.Points(i) = objAfterPoint
                                Next

                                ' The change flag makes the next DecisionPoint raise
                                ' ChangeSelectPoint for each selected item.
                                Me.m_blnChangePoint = True
                            End If
                        Next
                    Else
                        '指定座標間にポイントの移動と追加があった場合
                        If Me.m_intEditPointIndex >= 0 And Me.m_intEditAreaIndex >= 0 Then

                            ' Moving a single vertex needs a real vertex index and an edit area;
                            ' -1 in either does nothing.
                            Select Case Me.m_intSelMode
                                Case SelectModeType.Rectangle
                                    '選択エリアが矩形の場合
                                    Dim objPoint1 As Point
                                    Dim objPoint2 As Point

                                    ' Rectangle corners are kept in the order top-left, top-right,
                                    ' bottom-right, bottom-left, so 0 and 2 are opposite, as are 1
                                    ' and 3. The dragged corner and its fixed opposite, taken from
                                    ' corners 0 and 2, define the new rectangle. With corners
                                    ' (10,10), (60,10), (60,40), (10,40), dragging corner 1 to
                                    ' (80,5) gives (10,5) and (80,40).
                                    Select Case Me.m_intEditPointIndex
                                        Case 0
                                            objPoint1 = New Point(intPointX, intPointY)
                                            objPoint2 = Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(2)
                                        Case 1
                                            objPoint1 = New Point(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(0).X, intPointY)
                                            objPoint2 = New Point(intPointX, Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(2).Y)
                                        Case 2
                                            objPoint1 = Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(0)
                                            objPoint2 = New Point(intPointX, intPointY)
                                        Case 3
                                            objPoint1 = New Point(intPointX, Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(0).Y)
                                            objPoint2 = New Point(Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(2).X, intPointY)
                                    End Select

                                    ' Rebuilding from the two diagonal corners keeps the shape
                                    ' axis-aligned and leaves the dragged corner at its index: the
                                    ' example becomes (10,5), (80,5), (80,40), (10,40). Dragging
                                    ' past the opposite corner flips the order, which
                                    ' ValidSelectArea puts right when the move is committed.
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Clear()
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(objPoint1)
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(objPoint2.X, objPoint1.Y))
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(objPoint2)
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Add(New Point(objPoint1.X, objPoint2.Y))

                                ' A polygon vertex moves alone. Any crossing it causes is only
                                ' detected by ValidSelectArea when DecisionPoint commits.
                                Case SelectModeType.Polygon
                                    '選択エリアが多角形の場合
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex) = objBeforePoint
                                    Me.m_objSelPoints(Me.m_intEditAreaIndex).Points(Me.m_intEditPointIndex) = New Point(intPointX, intPointY)
                            End Select

                            'ポイント変更フラグON
                            Me.m_blnChangePoint = True
                        End If
                    End If
            End Select


        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L13]ポイント移動処理失敗"), ex)
        End Try

    End Sub

    ''' <summary>
    ''' 選択ポイント更新確定処理
    ''' </summary>
    ''' <remarks>移動中の選択ポイントを確定する</remarks>
    Public Sub DecisionPoint()

        Dim objBeforePoint, objAfterPoint As Point

        Try

            'ポイントが変更されていない場合は何もしない
            If Me.m_blnChangePoint = False Then
                Exit Sub
            End If

            'ポイント変更フラグOFF
            Me.m_blnChangePoint = False

            ' The change flag was cleared first, so each change is committed at most once, even
            ' when the validation below fails or throws. A whole-area move only translates shapes,
            ' so every selected item is reported without validation.
            If Me.m_intEditPointIndex = POINT_SELECT_ALL Then
                'エリア移動中の場合

                For i As Integer = 0 To Me.m_objSelPoints.Count - 1
                    If Me.m_objSelPoints(i).Selected Then
                        RaiseEvent ChangeSelectPoint(Me, New ChangePointArgs(Me.m_objSelPoints(i)))
                    End If
                Next

            Else
                '指定座標間にポイントの移動と追加があった場合
                If Me.m_intEditPointIndex >= 0 And Me.m_intEditAreaIndex >= 0 Then

                    ' The edited area's Points list is rewritten in place by the validation and
                    ' rebuilding below.
                    Dim objArea As clsPointItem = Me.m_objSelPoints(Me.m_intEditAreaIndex)

                    Select Case Me.m_intSelMode
                        Case SelectModeType.Rectangle
                            '選択エリアが矩形の場合

                            objBeforePoint = objArea.Points(Me.m_intEditPointIndex)

                            ' ValidSelectArea rejects a rectangle whose opposite sides touch; for
                            ' these axis-aligned shapes that means zero width or height. Otherwise
                            ' it reorders the corners to start at the top-left. On rejection the
                            ' corner goes back to the anchor, and the rectangle is rebuilt against
                            ' the opposite corner as in MovePoint, with no event raised.
                            If Me.ValidSelectArea(Me.m_intEditAreaIndex) = False Then

                                Select Case Me.m_intEditPointIndex
                                    Case 0
                                        objAfterPoint = Me.m_ptEditPoint
                                        objBeforePoint = objArea.Points(2)
                                    Case 1
                                        objAfterPoint = New Point(objArea.Points(0).X, Me.m_ptEditPoint.Y)
                                        objBeforePoint = New Point(Me.m_ptEditPoint.X, objArea.Points(2).Y)
                                    Case 2
                                        objAfterPoint = objArea.Points(0)
                                        objBeforePoint = Me.m_ptEditPoint
                                    Case 3
                                        objAfterPoint = New Point(Me.m_ptEditPoint.X, objArea.Points(0).Y)
                                        objBeforePoint = New Point(objArea.Points(2).X, Me.m_ptEditPoint.Y)
                                End Select

                                objArea.Points.Clear()
                                objArea.Points.Add(objAfterPoint)
                                objArea.Points.Add(New Point(objBeforePoint.X, objAfterPoint.Y))
                                objArea.Points.Add(objBeforePoint)
                                objArea.Points.Add(New Point(objAfterPoint.X, objBeforePoint.Y))
                            Else
                                ' Reordering can move the dragged corner to another index, so the
                                ' loop finds its coordinates again and the highlight and anchor
                                ' stay on it. Dragging the top-left of (10,10)-(60,40) to (80,50)
                                ' leaves that corner at index 2 after reordering.
                                For i As Integer = 0 To objArea.Points.Count - 1
                                    If objBeforePoint.Equals(objArea.Points(i)) Then
                                        Me.m_ptEditPoint = objArea.Points(i)
                                        Me.m_intEditPointIndex = i
                                    End If
                                Next

                                '選択ポイント更新イベント発生
                                RaiseEvent ChangeSelectPoint(Me, New ChangePointArgs(objArea))
                            End If

                        ' A polygon that crosses itself or breaks the text rule is not reported.
                        Case SelectModeType.Polygon
                            '選択エリアが多角形の場合

                            If Me.ValidSelectArea(Me.m_intEditAreaIndex) = False Then
                                '多角形の場合で選択エリアが不正な場合

                                'テキストが設定されている場合は選択エリアを矩形とする
                                If objArea.Text <> "" Then

                                    ' An area with text falls back to the four corners of its
                                    ' bound. A vertex index above 3 is dropped because only four
                                    ' points remain.
                                    Dim rectBound As Rectangle = objArea.SelectAreaBound

                                    objArea.Points.Clear()
                                    objArea.Points.Add(New Point(rectBound.X, rectBound.Y))
                                    objArea.Points.Add(New Point(rectBound.X + rectBound.Width, rectBound.Y))
                                    objArea.Points.Add(New Point(rectBound.X + rectBound.Width, rectBound.Y + rectBound.Height))
                                    objArea.Points.Add(New Point(rectBound.X, rectBound.Y + rectBound.Height))

                                    If Me.m_intEditPointIndex > 3 Then
                                        Me.m_intEditPointIndex = -1
                                    End If
                                Else
                                    '多角形の場合は単純に座標を戻せばよい
                                    objArea.Points(Me.m_intEditPointIndex) = Me.m_ptEditPoint
                                End If
                            Else
                                '正常に更新された場合は更新結果の座標を保存し、選択エリア変更イベントを発生させる
                                Me.m_ptEditPoint = objArea.Points(Me.m_intEditPointIndex)

                                ' After a valid edit the anchor moves to the committed position,
                                ' so a later rejected edit falls back to it rather than to the
                                ' original press.
                                RaiseEvent ChangeSelectPoint(Me, New ChangePointArgs(objArea))

                            End If
                    End Select
                End If
            End If

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L14]ポイント確定処理失敗"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' ポイント削除
    ''' </summary>
    ''' <remarks>編集対象ポイントを削除する</remarks>
    Public Function DeletePoint() As Boolean

        Try

            'ポイント削除OKフラグ
            Dim blnDelFlag As Boolean = False

            ' Rectangles never lose points, so the function returns False for them.
            Select Case Me.m_intSelMode
                Case SelectModeType.Rectangle

                    '選択エリアが矩形の場合

                Case SelectModeType.Polygon
                    '選択エリアが多角形の場合

                    If (Me.m_intEditPointIndex >= 0) And _
                       (Me.m_intEditAreaIndex >= 0) Then
                        '移動対象ポイントが設定されている場合

                        Dim objArea As clsPointItem = Me.m_objSelPoints(Me.m_intEditAreaIndex)

                        ' Deleting needs more than three points, so a polygon never drops below a
                        ' triangle. A text area with four points would drop to three, fail
                        ' ValidSelectArea and get the point back.
                        If objArea.Points.Count > 3 Then
                            '選択ポイントが3つより多い場合

                            objArea.Points.RemoveAt(Me.m_intEditPointIndex)

                            ' The point is removed first and the result is checked afterwards;
                            ' ValidSelectArea shows its warning when it rejects.
                            If Me.ValidSelectArea(Me.m_intEditAreaIndex) Then
                                '有効選択エリアだった場合

                                If (Me.m_intEditPointIndex >= objArea.Points.Count) Then
                                    '選択ポイントインデックスを補正する
                                    Me.m_intEditPointIndex = 0
                                End If

                                ' Removing the last vertex wraps the index to 0; otherwise the
                                ' index now names the following vertex. Deleting index 4 of five
                                ' points leaves four, so the index becomes 0. The change flag lets
                                ' the caller's DecisionPoint raise ChangeSelectPoint.
                                Me.m_ptEditPoint = objArea.Points(Me.m_intEditPointIndex)
                                Me.m_blnChangePoint = True

                                'ポイント削除OKフラグON
                                blnDelFlag = True

                            Else
                                '無効選択エリアだった場合

                                '選択エリアから削除したポイントを元の位置へ挿入し直す
                                Me.m_objSelPoints(Me.m_intEditAreaIndex).Points.Insert( _
                                    Me.m_intEditPointIndex, Me.m_ptEditPoint)

                            End If
                        End If
                    End If
            End Select

            ' True only when a point was removed and the result was kept.
            Return blnDelFlag

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L15]ポイント削除処理失敗"), ex)
        End Try

    End Function

    ''' <summary>
    ''' ポイント追加
    ''' </summary>
    ''' <param name="intPointX">追加ポイントX座標</param>
    ''' <param name="intPointY">追加ポイントY座標</param>
    ''' <remarks>
    ''' Adds a point at (X, Y) to the edited polygon, in the edge that passes within 4 pixels of it,
    ''' and makes it the edited point. Returns False, adding nothing, for a rectangle or when no
    ''' edge of the edited area is that near.
    ''' </remarks>
    Public Function AddPoint(ByVal intPointX As Integer, ByVal intPointY As Integer) As Boolean

        Try

            If Me.m_intSelMode <> SelectModeType.Polygon Or Me.m_intEditAreaIndex < 0 Then
                Return False
            End If

            Dim objArea As clsPointItem = Me.m_objSelPoints(Me.m_intEditAreaIndex)

            ' SearchNearPoint returns i for the edge from point i-1 to point i, and the point count
            ' for the closing edge, so inserting there puts the point between the edge's ends.
            Dim intInsertIndex As Integer = Me.SearchNearPoint(intPointX, intPointY, objArea.Points.ToArray())

            If intInsertIndex < 0 Then
                Return False
            End If

            ' For a square (0,0), (100,0), (100,100), (0,100) and a click at (50,2), the edge from
            ' point 0 to point 1 is hit, so the index is 1. The points become (0,0), (50,2),
            ' (100,0), (100,100), (0,100).
            objArea.Points.Insert(intInsertIndex, New Point(intPointX, intPointY))

            Me.m_intEditPointIndex = intInsertIndex
            Me.m_ptEditPoint = objArea.Points(intInsertIndex)
            ' The new point becomes the edited vertex and its own anchor, and the caller's
            ' DecisionPoint validates it. For an area with text, five points fail that check, and
            ' the area falls back to its bounding rectangle.
            Me.m_blnChangePoint = True

            Return True

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L16]ポイント追加処理失敗"), ex)
        End Try

    End Function

    ''' <summary>
    ''' ポイント検索
    ''' </summary>
    ''' <param name="intPointX">ポイント座標X</param>
    ''' <param name="intPointY">ポイント座標Y</param>
    ''' <param name="objPoints">検索対象ポイント群</param>
    ''' <remarks>指定座標近傍のポイントを検索する(4 pixel)</remarks>
    Public Function SearchNearPoint(ByVal intPointX As Integer, ByVal intPointY As Integer, ByVal objPoints As Point()) As Integer

        Try

            ' -1 means no edge is near. An empty array also gives -1 because the loop never runs.
            Dim intPointIndex As Integer = -1
            Dim intPointNum As Integer = objPoints.Length
            ' Starting at the last index makes the first edge tested the closing one, from the
            ' last point back to point 0.
            Dim intIndex1 As Integer = intPointNum - 1

            ' Tests a cross of ±POINT_SELECT_POS, horizontal and vertical, centred on the cursor
            ' against every edge. So a hit means the cursor is near the outline, not merely inside
            ' the area.
            For i As Integer = 0 To objPoints.Length - 1
                'Point1-Point2間の水平線
                Dim objPoint1 As New Point(intPointX - POINT_SELECT_POS, intPointY)
                Dim objPoint2 As New Point(intPointX + POINT_SELECT_POS, intPointY)

                ' Edges are tested in order and the first hit wins. For the square (0,0), (100,0),
                ' (100,100), (0,100) and a cursor at (50,2), the horizontal arm misses, but the
                ' vertical arm from (50,-2) to (50,6) crosses the edge from point 0 to point 1, so
                ' the result is 1.
                If intersectionEX(objPoint1, objPoint2, objPoints(intIndex1), objPoints(i)) Then

                    intPointIndex = intIndex1 + 1

                    Exit For
                End If

                'Point1-Point2間の垂直線
                objPoint1 = New Point(intPointX, intPointY - POINT_SELECT_POS)
                objPoint2 = New Point(intPointX, intPointY + POINT_SELECT_POS)

                If intersectionEX(objPoint1, objPoint2, objPoints(intIndex1), objPoints(i)) Then

                    intPointIndex = intIndex1 + 1

                    Exit For
                End If

                ' The current end becomes the start of the next edge.
                intIndex1 = i
            Next

            Return intPointIndex

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L17]ポイント検索処理失敗"), ex)
        End Try

    End Function

    ''' <summary>
    ''' 選択エリア検証
    ''' </summary>
    ''' <param name="intAreaIndex">検証対象エリアインデックス</param>
    ''' <returns>検証OK/NG(True/False)</returns>
    ''' <remarks>指定エリアが有効な選択エリアかどうかを検証する</remarks>
    Private Function ValidSelectArea(ByVal intAreaIndex As Integer) As Boolean

        Dim objArea As clsPointItem

        Try

            Select Case Me.m_intSelMode
                Case SelectModeType.Rectangle
                    '選択エリアが矩形の場合

                    objArea = Me.m_objSelPoints(intAreaIndex)

                    ' A rectangle is rejected when its top and bottom, or its right and left,
                    ' sides touch. For the axis-aligned four-corner shapes built in MovePoint that
                    ' only happens at zero width or height, because intersectionEX counts touching
                    ' and overlapping segments as crossing.
                    If (Me.intersectionEX(objArea.Points(0), objArea.Points(1), objArea.Points(2), objArea.Points(3))) Or _
                       (Me.intersectionEX(objArea.Points(1), objArea.Points(2), objArea.Points(3), objArea.Points(0))) Then

                        ' Every rejection shows a warning box here, so DecisionPoint and
                        ' DeletePoint do not report it again.
                        MessageBox.Show(clsCommon.GetMessage("[JSS_W001001]\n選択範囲が不正です。選択しなおしてください。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        ValidSelectArea = False
                        Exit Function
                    Else

                        Dim x1, y1, x2, y2 As Integer

                        ' Corners 0 and 2 are opposite, and sorting their coordinates rebuilds the
                        ' rectangle from its top-left corner. For example, (60,40) and (10,10)
                        ' become (10,10), (60,10), (60,40), (10,40).
                        x1 = objArea.Points(0).X
                        y1 = objArea.Points(0).Y
                        x2 = objArea.Points(2).X
                        y2 = objArea.Points(2).Y

                        Dim intWork As Integer

                        If x1 > x2 Then
                            intWork = x1
                            x1 = x2
                            x2 = intWork
                        End If

                        If y1 > y2 Then
                            intWork = y1
                            y1 = y2
                            y2 = intWork
                        End If

                        ' The rewrite happens on every successful rectangle check, so a valid
                        ' rectangle comes back in top-left, top-right, bottom-right, bottom-left
                        ' order.
                        objArea.Points.Clear()
                        objArea.Points.Add(New Point(x1, y1))
                        objArea.Points.Add(New Point(x2, y1))
                        objArea.Points.Add(New Point(x2, y2))
                        objArea.Points.Add(New Point(x1, y2))
                    End If

                Case SelectModeType.Polygon
                    '選択エリアが多角形の場合

                    objArea = Me.m_objSelPoints(intAreaIndex)

                    ' Fewer than three points cannot enclose an area.
                    Select Case objArea.Points.Count
                        Case Is <= 2
                            '選択ポイント数が2以下の場合はエラー

                            MessageBox.Show(clsCommon.GetMessage("[JSS_W001001]\n選択範囲が不正です。選択しなおしてください。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            ValidSelectArea = False
                            Exit Function
                    End Select

                    ' An area with text must stay a four-point axis-aligned rectangle. Point 0
                    ' shares X with point 3 and Y with point 1; point 2 shares X with point 1 and
                    ' Y with point 3. Any other count or shape is refused.
                    If objArea.Text <> "" Then
                        '選択エリアにテキストが設定されている場合は
                        '選択ポイント数が4の場合のみ、矩形の場合と同様に選択エリアの矩形有効チェックを行なう

                        If objArea.Points.Count = 4 Then

                            If (objArea.Points(0).X = objArea.Points(3).X) And _
                               (objArea.Points(0).Y = objArea.Points(1).Y) And _
                               (objArea.Points(2).X = objArea.Points(1).X) And _
                               (objArea.Points(2).Y = objArea.Points(3).Y) Then
                                '矩形としては有効な場合

                            Else
                                '矩形としても無効な場合

                                MessageBox.Show(clsCommon.GetMessage("[JSS_W001002]\nテキストが設定されている場合は多角形にはできません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                ValidSelectArea = False
                                Exit Function
                            End If
                        Else

                            MessageBox.Show(clsCommon.GetMessage("[JSS_W001002]\nテキストが設定されている場合は多角形にはできません。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            ValidSelectArea = False
                            Exit Function
                        End If
                    End If

                    ' Edge i runs from point i-1 to point i, wrapping, so with four points the
                    ' edges are P3-P0, P0-P1, P1-P2 and P2-P3.
                    Dim objPoint1(objArea.Points.Count - 1) As Point
                    Dim objPoint2(objArea.Points.Count - 1) As Point

                    Dim intIndex1 As Integer = objArea.Points.Count - 1

                    '右回りのポイントに変換した上で、全辺の交差判定を行なう
                    For i As Integer = 0 To objArea.Points.Count - 1
                        objPoint1(i) = objArea.Points(intIndex1)
                        objPoint2(i) = objArea.Points(i)

                        intIndex1 = i
                    Next

                    ' Each edge is compared only with later edges that share no vertex with it,
                    ' because neighbours always touch at their common point. Edge 0 stops one
                    ' early since the last edge is its neighbour through the wrap. With four
                    ' points only edges 0 and 2, and 1 and 3, are compared; a triangle without
                    ' text compares nothing and always passes.
                    For i As Integer = 0 To objArea.Points.Count - 2
                        If i = 0 Then
                            For ii As Integer = i + 2 To objArea.Points.Count - 2
                                If intersectionEX(objPoint1(i), objPoint2(i), objPoint1(ii), objPoint2(ii)) Then

                                    MessageBox.Show(clsCommon.GetMessage("[JSS_W001001]\n選択範囲が不正です。選択しなおしてください。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    ValidSelectArea = False
                                    Exit Function
                                End If
                            Next ii
                        Else
                            For ii As Integer = i + 2 To objArea.Points.Count - 1
                                If intersectionEX(objPoint1(i), objPoint2(i), objPoint1(ii), objPoint2(ii)) Then

                                    MessageBox.Show(clsCommon.GetMessage("[JSS_W001001]\n選択範囲が不正です。選択しなおしてください。"), MODULE_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                    ValidSelectArea = False
                                    Exit Function
                                End If
                            Next ii
                        End If
                    Next i
            End Select

            ' Reached only when no check failed.
            Return True

        Catch ex As Exception
            Throw New ApplicationException(clsCommon.GetMessage("[JSS_E001L08]選択範囲検証処理失敗"), ex)
        End Try

    End Function

    ''' <summary>
    ''' ベクトルの交差検証
    ''' </summary>
    ''' <param name="p1">ポイント１</param>
    ''' <param name="p2">ポイント２</param>
    ''' <param name="p3">ポイント３</param>
    ''' <param name="p4">ポイント４</param>
    ''' <returns>交差検証結果(True/False)</returns>
    ''' <remarks>Point1-Point2、Point3-Point4の成す２直線が交差するかを検証する</remarks>
    Private Function intersectionEX(ByVal p1 As Point, ByVal p2 As Point, ByVal p3 As Point, ByVal p4 As Point) As Boolean

        '外接矩形が重ならない場合は交差しない
        If p1.X >= p2.X Then
            ' The cheap test comes first: if the second segment lies wholly right of the first's
            ' larger X, or wholly left of its smaller X, they cannot meet. The strict comparisons
            ' let segments that only share an X value go on to the next test.
            If (p1.X < p3.X And p1.X < p4.X) Or (p2.X > p3.X And p2.X > p4.X) Then Return False
        Else
            If (p2.X < p3.X And p2.X < p4.X) Or (p1.X > p3.X And p1.X > p4.X) Then Return False
        End If
        ' The same bounding test, applied to Y.
        If p1.Y >= p2.Y Then
            If (p1.Y < p3.Y And p1.Y < p4.Y) Or (p2.Y > p3.Y And p2.Y > p4.Y) Then Return False
        Else
            If (p2.Y < p3.Y And p2.Y < p4.Y) Or (p1.Y > p3.Y And p1.Y > p4.Y) Then Return False
        End If

        '外積の積で判断
        If CLng((p1.X - p2.X) * (p3.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p3.X)) * _
            ((p1.X - p2.X) * (p4.Y - p1.Y) + (p1.Y - p2.Y) * (p1.X - p4.X)) > 0 Then Return False

        ' Each factor is a cross product that tells on which side of one segment's line an end of
        ' the other lies. A product above zero puts both ends on the same side, so there is no
        ' crossing; zero counts as crossing. CLng makes the product of the two factors a Long,
        ' though each factor is still an Integer. For p1 (0,0), p2 (10,0), p3 (5,-5), p4 (5,5),
        ' the tests give 50 times -50 and -50 times 50, so the segments cross.
        If CLng((p3.X - p4.X) * (p1.Y - p3.Y) + (p3.Y - p4.Y) * (p3.X - p1.X)) * _
            ((p3.X - p4.X) * (p2.Y - p3.Y) + (p3.Y - p4.Y) * (p3.X - p2.X)) > 0 Then Return False

        ' Collinear segments that overlap pass both tests with zero products and are reported as
        ' crossing.
        Return True
    End Function

#End Region

End Class
End Namespace
