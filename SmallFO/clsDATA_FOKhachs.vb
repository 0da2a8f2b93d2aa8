' Typed collection of guest objects built on CollectionEX, casting results so callers get
' clsDATA_FOKhach back without converting. Each instance builds and fills its own DeclareTableList
' in the constructor. sqlSelects reads the guest names from that list to produce a SELECT covering
' every guest column. The loaders add items under the guest ID as text, so GetItem(Key) finds a
' guest by its ID.
Option Explicit On 

Imports PublicDefine

Public Class clsDATA_FOKhachs
    Inherits CollectionEX

	''' <summary>
	''' Holds a whole DeclareTableList, so the guest names are reached through its nested
	''' TableDATA_FOKhach field, hence the doubled name.
	''' </summary>
	Public TableDATA_FOKhach As DeclareTableList

	''' <summary>
	''' Returns a new, empty collection of this same type for the base class.
	''' </summary>
	Public Overrides Function CreateObjectCollection() As PublicDefine.CollectionEX
		Return New clsDATA_FOKhachs
	End Function
	''' <summary>
	''' Stores the guest under sKey and hands the same object back to the caller.
	''' </summary>
	Public Overloads Function Add(ByRef oSU As clsDATA_FOKhach, ByRef sKey As Object) As clsDATA_FOKhach
		MyBase.Add(oSU, sKey)
		Return oSU
	End Function
	Public Overloads Function GetItem(ByVal Index As Integer) _
	As clsDATA_FOKhach
		Return CType(MyBase.GetItem(Index), clsDATA_FOKhach)
	End Function
	Public Overloads Function GetItem(ByVal Key As String) _
	As clsDATA_FOKhach
		Return CType(MyBase.GetItem(Key), clsDATA_FOKhach)
	End Function
	''' <summary>
	''' Only builds a blank guest; the new object is not added to the collection.
	''' </summary>
	Public Overloads Function CreateObject() As clsDATA_FOKhach
		Dim vR As clsDATA_FOKhach
		vR = New clsDATA_FOKhach
		Return vR
	End Function


	''' <summary>
	''' The statement has no WHERE clause, so callers append their own filter after it, as Load
	''' does.
	''' </summary>
	Public Function sqlSelects() As String
		sqlSelects = " SELECT " & _
				TableDATA_FOKhach.TableDATA_FOKhach.szID & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szParent & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szTenKhach & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgaySinh & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szGioiTInh & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szQuocTich & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szSoHoChieu & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgayCap & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szSoVISA & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgayHetHanVS & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szTHeTamTru & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szSoNhapCanh & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNGayNhapCanh & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgayXuatCanh & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szCuaKHauVao & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szMaSoChuyenBay & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szMucDich & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szCoQuan & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szDienThoai & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szDiaChiCQ & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szSoPhong & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szLoaiPhong & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szLoaiTien & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szGiaPhong & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szTyGia & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szDatCoc & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szGiamGia & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szGhiChu & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgayVao & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNgayRa & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szStatus & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szFlagType & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szParentMe & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szTongChiPhi & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szDaTra & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szConNo & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szKhacS & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szKhacD & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNguoiDung & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szCapDo & "," & _
				TableDATA_FOKhach.TableDATA_FOKhach.szTGTN & _
			   " FROM  " & _
				TableDATA_FOKhach.TableDATA_FOKhach.szNameTable
	End Function
	''' <summary>
	''' DeclareTable must run here, before any sqlSelects call, or the names it concatenates would
	''' be unset.
	''' </summary>
	Public Sub New()
		MyBase.New()
		TableDATA_FOKhach = New DeclareTableList
		TableDATA_FOKhach.DeclareTable()
	End Sub

End Class
