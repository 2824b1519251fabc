Depth	Pattern	Color	Text
0	1	3	Topsoil
1.5	12	5	Sandstone, fine grained
4.2	21	2	Shale
7.8	12	5	Sandstone
11	33	7	Limestone
15.5			End of hole
