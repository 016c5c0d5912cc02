# Used by db/setup.sh: PostgreSQL folds the column names that tables and procedures declare unquoted (AlertID) to
# lower case, while SQL Server gives them back as declared. This prints, for the files named, each declared list
# (a table's columns, a procedure's RETURNS TABLE columns or OUT parameters, a column added, a heading written with
# capitals after AS, as in a view or a cursor's query) as a row of
# DeclaredColumnNames, from which the OleDb stand-in names the columns it reads.
my $p; $p = qr/\((?:[^()]++|(??{$p}))*\)/;
while (/(RETURNS\s+TABLE|CREATE\s+TABLE\s+(?:IF\s+NOT\s+EXISTS\s+)?\w+|FUNCTION\s+\w+)\s*($p)/gi) {
  my ($k, $l) = ($1, substr($2, 1, -1)); my @n;
  for (split /,(?![^()]*\))/, $l) { s/^\s+//;
    if ($k =~ /^FUNCTION/i) { push @n, $1 if /^(?:IN)?OUT\s+"?(\w+)/i } elsif (!/^(PRIMARY|UNIQUE|CONSTRAINT|FOREIGN|CHECK)\b/i && /^"([^"]+)"|^(\w+)/) { push @n, $1 // $2 } }
  print "INSERT INTO DeclaredColumnNames VALUES ('{" . join(',', map { "\"$_\"" } @n) . "}');\n" if @n; }
print "INSERT INTO DeclaredColumnNames VALUES ('{$1}');\n" while /ADD\s+COLUMN\s+(?:IF\s+NOT\s+EXISTS\s+)?(\w+)/gi;
while (/\bAS\s+"?(?!(?:SELECT|WITH|VALUES)\b)([A-Za-z_]\w*)\b"?(?!\s*[()])/gi) { my $n = $1; print "INSERT INTO DeclaredColumnNames VALUES ('{$n}');\n" if $n =~ /[A-Z]/ }
