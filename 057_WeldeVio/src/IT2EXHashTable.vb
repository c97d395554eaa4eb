' Keeps a Hashtable's keys in the order they were added, so entries can be read, removed and
' inserted by position. Each key-changing method updates the base table and the MyHashList key
' list together, and myAddInfo1 holds an optional string for each key, which getAddInfo reads by
' position.
Option Explicit On

' IT2EXHashTable.vb
Public Class IT2EXHashTable
	Inherits Hashtable

	Private MyHashList As ArrayList				' HashtableのKeyの順序を記録するための配列
	Private myAddInfo1 As Hashtable				' 追加情報テーブル１（バックカラー）
	Private myAddInfo2 As Hashtable

	Public Sub New()
		MyHashList = New ArrayList()
		myAddInfo1 = New Hashtable()
		myAddInfo2 = New Hashtable()
	End Sub

	' キーと値を追加するメソッド
	Public Overloads Sub Add(ByVal key As Object, ByVal value As Object)
		Try
			MyBase.Add(key, value)
			MyHashList.Add(key)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' キーと値を追加するメソッド Key重複時の処理指定あり
	Public Overloads Sub Add(ByVal key As Object, ByVal value As Object, ByVal overWriteFlg As Boolean, Optional ByVal AddInfo As String = "")
		Try
			If overWriteFlg = True Then
				'上書き有りの場合
				If MyBase.Contains(key) Then Remove(key)
				Add(key, value)
				If AddInfo <> String.Empty Then
					myAddInfo1.Add(key, AddInfo)
				End If
			Else
				'上書き無しで登録する場合、Key値の前に@を付加して登録するが
				'10回以上重複する場合は例外を返す
				Dim i As Integer
				Dim NewKey As String
				NewKey = CType(key, String)
				' Otherwise the key, which must convert to String, gets @ prefixes, even when the
				' key itself is free: k is tried as @k, then @@k, up to ten. If all ten are taken,
				' the final Add throws for the duplicate key.
				For i = 1 To 10
					NewKey = "@" & NewKey
					If Not MyBase.Contains(CType(NewKey, Object)) Then Exit For
				Next
				Add(CType(NewKey, Object), value)
				If AddInfo <> String.Empty Then
					myAddInfo1.Add(NewKey, AddInfo)
				End If
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' 必須の追加情報(バックカラーカラー情報)を追加するメソッド
	Public Overloads Sub Add(ByVal key As Object, ByVal value As Object, ByVal AddInfo As String)
		Try
			Add(key, value)
			myAddInfo1.Add(key, AddInfo)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub


	' 中身のクリアを行うメソッド
	Public Overloads Overrides Sub Clear()
		Try
			MyBase.Clear()
			MyHashList = New ArrayList()
			myAddInfo1.Clear()
			myAddInfo2.Clear()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' Keyに該当するレコードを削除するメソッド（削除した場合、Add時と順序が異なる場合がある）
	Public Overloads Overrides Sub Remove(ByVal key As Object)
		Try
			MyBase.Remove(key)
			' ArrayList.Remove drops only the first equal key and does nothing when the key is
			' absent.
			MyHashList.Remove(key)
			myAddInfo1.Remove(key)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' インデックスに該当するレコードを削除するメソッド（削除順序を保持）
	Public Overloads Sub RemoveAt(ByVal index As Integer)
		Try
			Dim key As Object
			key = MyHashList(index)
			MyHashList.RemoveAt(index)
			' The key is already gone from the list, so the list removal inside Remove finds
			' nothing, while the table entry and its extra info are still removed.
			Remove(key)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' 任意の位置にレコードを挿入するメソッド（挿入したKey値が重複する場合例外を返す）
	Public Overloads Sub Insert(ByVal key As Object, ByVal value As Object, ByVal index As Integer)
		Try
			MyBase.Add(key, value)
			' Inserted keys get no entry in myAddInfo1.
			MyHashList.Insert(index, key)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	' 格納時の順序を保持し、並び替えを行うメソッド
	Public Sub Sort()
		Try
			' SortメソッドはArrayListのもの。 
			MyHashList.Sort()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	'＊以下は公開プロパティ。

	' インデックスに対応する値を返す
	Public Function getItem(ByVal index As Integer) As Object
		Try
			' Takes the key at that position, then looks up its value in the base table.
			Return MyBase.Item(MyHashList.Item(index))
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	' インデックスに対応するKeyを返す
	Public Function getKey(ByVal index As Integer) As Object
		Try
			Return MyHashList.Item(index)
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	' インデックスに対応する追加情報（バックカラー）を返す
	Public Function getAddInfo(ByVal index As Integer) As String
		Try

			Return CStr(myAddInfo1.Item(MyHashList.Item(index)))

		Catch ex As Exception
			Throw ex
		End Try
	End Function

End Class
