<html><head><title>France Vivace - programmes</title></head><body>
<form action="index.php" method="get"><select name="time" onchange="submit()">
<option value="1393887600">mardi 4 mars</option>
<option value="1393974000" selected>mercredi 5 mars</option>
<option value="1394060400">jeudi 6 mars</option>
</select></form>
<h2 class="leftHoraire"><a href="#h20">20:00</a></h2>
<p><strong><a name="fiche101">20:00</a></strong> <strong>Camille Saint-Saëns</strong><br /><span class='it_ltitle'>Danse macabre</span><br />Orchestre National de France, Jean Martinon<br /><em>EMI 5 69443 2</em></p>
<p><strong><a name="fiche102" /></strong> <strong>Intermède</strong><br /><span class='it_ltitle'>Jingle</span><br /><em></em></p>
<p><strong><a name="fiche103">20:15</a></strong> <strong>Maurice Ravel</strong><br /><span class='it_ltitle'>Boléro</span><br />Orchestre de Paris<br /><em>Erato 2292 45</em></p>
</body></html>
