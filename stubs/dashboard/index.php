<!DOCTYPE html>
<!-- Stand-in for an XLX reflector dashboard's "repeaters" page, served as a static file by
     python3 -m http.server; a login is a row added below the last one. -->
<html>
<head>
<meta http-equiv="refresh" content="5">
<title>XLX999 Reflector Dashboard</title>
</head>
<body>
<table class="listinglarge">
<tr><th>#</th><th>Flag</th><th>DV Station</th><th>Band</th><th>Last Heard</th><th>Linked for</th><th>Protocol</th><th>Module</th><th>IP</th></tr>
<tr><td align="center">1</td><td></td><td>JA1AAA</td><td>DV</td><td>16.12.2026 09:00</td><td>01:20 h</td><td>DExtra</td><td>A</td><td>*.*.*.10</td></tr>
<tr><td align="center">2</td><td></td><td>JA2BBB</td><td>DV</td><td>16.12.2026 09:05</td><td>00:45 h</td><td>DPlus</td><td>B</td><td>*.*.*.20</td></tr>
</table>
</body>
</html>
