ID #	Name	Symbol	Color	Easting	Northing	Data
DH-1	granite	1	1	1200	5400	12.5
DH-2	granite	1	1	1350	5480	9.8
DH-3	diorite	2	3	1510	5390	15.2
DH-4	diorite	2	3	1440	5250	7.4
DH-5	gabbro	3	5	1620	5310	21
DH-6	gabbro	3	5	1700	5450	18.3
