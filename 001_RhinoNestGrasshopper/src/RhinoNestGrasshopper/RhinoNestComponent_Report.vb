' Summarizes nesting report strings against a sheet box. Each semicolon-separated entry is split,
' and its count, area and height fields are collected into parallel lists. Each area is also
' converted to a percentage of the sheet's XY area. Solving stops at once when
' GlobalFunction.license.IsValid is false, and the four lists are output in matching order.
Imports System.Drawing
Imports App.Resources
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports RhinoNestTools

Namespace RhinoNestGrasshopper
    Public Class RhinoNestComponent_Report
        Inherits GH_Component

        Friend IsDoubleClickActive As Boolean = False

        Public Sub New()

            MyBase.New(StringTable.ReadString(7346), StringTable.ReadString(7383), StringTable.ReadString(7402), StringTable.ReadString(1), StringTable.ReadString(399))

            Me.SetIconOverride(ImageResources.Rhinonest_report)

        End Sub
        Public Overloads Overrides Sub CreateAttributes()

            m_attributes = New RhinoNestComponent_Attributes_Report(Me, Nothing)

        End Sub

        Public Overloads Overrides ReadOnly Property ComponentGuid() As Guid
            Get
                Return New Guid(StringTable.ReadString(7005))
            End Get
        End Property

        Protected Overloads Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

            ' Input 0 is a list of report strings, and input 1 is a single sheet box.
            pManager.Register_StringParam(StringTable.ReadString(2447), StringTable.ReadString(2460), StringTable.ReadString(7082), GH_ParamAccess.list)
            pManager.Register_BoxParam(StringTable.ReadString(1782), StringTable.ReadString(1264), StringTable.ReadString(1782))

        End Sub

        Protected Overloads Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)

            pManager.Register_DoubleParam(StringTable.ReadString(7111), StringTable.ReadString(7132), StringTable.ReadString(7135))
            pManager.Register_DoubleParam(StringTable.ReadString(7184), StringTable.ReadString(7207), StringTable.ReadString(7210))
            pManager.Register_IntegerParam(StringTable.ReadString(7249), StringTable.ReadString(7298), StringTable.ReadString(7249))
            pManager.Register_DoubleParam(StringTable.ReadString(7301), StringTable.ReadString(7314), StringTable.ReadString(7317))

        End Sub

        Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

            ' With an invalid license, all four outputs stay empty.
            If GlobalFunction.license.IsValid = False Then Exit Sub

            Dim report As New List(Of String)

            If DA.GetDataList(0, report) = False Then Return

            Dim sheet As Box

            If DA.GetData(1, sheet) = False Then Return

            Dim surface As Double
            ' Only the X and Y extents count, and Z is ignored. A box from (0,0,0) to
            ' (3000,1500,10) gives a surface of 4,500,000. A zero width or height makes the
            ' surface zero, so the percentages become infinite or NaN.
            Dim sheetW As Double = sheet.BoundingBox.Max.X - sheet.BoundingBox.Min.X
            Dim sheetH As Double = sheet.BoundingBox.Max.Y - sheet.BoundingBox.Min.Y

            surface = sheetW * sheetH

            Dim percent As New List(Of Double) 'Danh sách chứa phần trăm sử dụng, số thứ tự sử dụng, chiều cao nhất
            Dim _Area As New List(Of Double)
            Dim _Count As New List(Of Integer)
            Dim _Height As New List(Of Double)

            ' Null entries are skipped. A valid entry has exactly five fields: index 1 is the
            ' count, 2 the area and 3 the height, while fields 0 and 4 are not read.
            For Each item As String In report

                If item Is Nothing Then Continue For

                Dim holder() As String = item.Split(";"c)

                ' The first entry with the wrong field count ends the loop. Entries before it are
                ' still output, and later ones are dropped.
                If holder.Length <> 5 Then Exit For 'Dừng lại nếu như thông tin không chính xác

                ' Double.Parse and Integer.Parse throw on non-numeric text, which ends the solve
                ' before any output is set.
                Dim area As Double = Double.Parse(holder(2))
                Dim h As Double = Double.Parse(holder(3))
                ' For example, an area of 900,000 on a surface of 4,500,000 gives 20.
                Dim per As Double = area * 100 / surface

                percent.Add(per)
                _Area.Add(area)
                _Count.Add(Integer.Parse(holder(1)))
                _Height.Add(h)

            Next

            ' Index k in each of the four outputs refers to the same report entry.
            Dim A As Boolean = DA.SetDataList(0, percent)
            Dim B As Boolean = DA.SetDataList(1, _Area)
            Dim C As Boolean = DA.SetDataList(2, _Count)
            DA.SetDataList(3, _Height)

        End Sub

#Region "Define structure container data to component"
        Public Structure Reports
            Public numObject As Integer
            Public Percentage As Double
            Public Height As Double
        End Structure
#End Region

    End Class

End Namespace
