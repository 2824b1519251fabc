Depth	Pattern	Color	Text
0	10	5	Topsoil, dark brown, organic
1.5	21	7	Clay, stiff, grey-brown
4	35	9	Sand, fine to medium, well sorted
9.5	42	2	Gravel, rounded, in sandy matrix
12	5	10	Siltstone, laminated
17.5	24	3	Sandstone, medium grained, cross-bedded
24	1	14	Shale, dark grey, fissile
30	50	6	Limestone, fossiliferous
38	18	4	Dolomite, vuggy
45			
