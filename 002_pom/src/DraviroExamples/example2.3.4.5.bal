opsmgmt problem file, format 1
module=BAL
submodel=0
method=1
minmaxtog=1
title=Example 2.3.4.5: Boeing - Balancing the Assembly Line
nrows=4
ncols=7
annotation=
value1=0
value2=0
optscale=0
albcyctimemethod=1
albcyctimeunit=99999
albtasktimeunit=1
albunits=0
albtime=100
yrname=28

A
B
C
D
























ycname=10
TASK
Seconds
Predecessor  1
Predecessor  2
Predecessor  3
Predecessor  4
Predecessor  5
Predecessor  6



a=19 11
0	0	0	0	0	0	0	0	0	0	0	0
0	50	1	1	50	50	0	0	0	0	0	0
0	40	1	2	40	10	0	0	0	0	0	0
0	30	2	3	30	70	0	0	0	0	0	0
0	60	2	4	60	10	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
0	0	0	0	0	0	0	0	0	0	0	0
f=24 10
										
	-	-	-	-	-	-	-			
	A	-	-	-	-	-	-			
	A	-	-	-	-	-	-			
	B	C	-	-	-	-	-			
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
										
krm=
krmPolicy=
krmUsage=
krmItemDes=
end
