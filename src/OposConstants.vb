'The OPOS POS printer constants that Step16 uses
Module OposConstants
	'Receipt station
	Public Const PTR_S_RECEIPT As Integer = 2

	'TransactionPrint: start a transaction, and print it (back to normal)
	Public Const PTR_TP_TRANSACTION As Integer = 11
	Public Const PTR_TP_NORMAL As Integer = 12

	'PrintBarCode: text printed below the barcode
	Public Const PTR_BC_TEXT_BELOW As Integer = -13
End Module
