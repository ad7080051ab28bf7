// Part of the SQL Server stand-in (see Program.cs): rewrites the T-SQL forms that clsSQL sends and
// MariaDB does not take. Everything else passes through unchanged.
using System.Text.RegularExpressions;

namespace SqlServer
{
    static class Traduccion
    {
        const RegexOptions Opciones = RegexOptions.IgnoreCase | RegexOptions.Singleline;

        public static readonly Regex Backup = new Regex(@"^\s*(ALTER\s+DATABASE\s+\S+\s+SET\s+RECOVERY\s+\w+\s*)?BACKUP\s+DATABASE\s+(?<base>\S+)\s+TO\s+DISK\s*=\s*'(?<ruta>(?:[^']|'')*)'\s*$", Opciones);
        public static readonly Regex Recuperacion = new Regex(@"^\s*ALTER\s+DATABASE\s+\S+\s+SET\s+RECOVERY\s+\w+\s*$", Opciones);
        public static readonly Regex Restore = new Regex(@"^\s*RESTORE\s+DATABASE\s+(?<base>\S+)\s+FROM\s+DISK\s*=\s*'(?<ruta>(?:[^']|'')*)'", Opciones);
        public static readonly Regex EliminarRestriccion = new Regex(@"^\s*ALTER\s+TABLE\s+(?<tabla>\S+)\s+DROP\s+CONSTRAINT\s+(?<nombre>\S+)\s*$", Opciones);

        private static readonly Regex LiteralOCorchetes = new Regex(@"'(?:[^']|'')*'|\[(?<nombre>[^\]]*)\]");

        /// <summary>
        /// The views of INFORMATION_SCHEMA and sys that clsSQL reads, limited to the current
        /// database as SQL Server's are.
        /// </summary>
        private static readonly (Regex Forma, string Reemplazo)[] Reglas =
        {
            (new Regex(@"(`dbo`|\bdbo)\.", Opciones), ""),
            (new Regex(@"\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", Opciones), "AUTO_INCREMENT"),
            (new Regex(@"\bNONCLUSTERED\s+", Opciones), ""),
            (new Regex(@"\bALTER\s+COLUMN\b", Opciones), "MODIFY COLUMN"),
            (new Regex(@"\bINFORMATION_SCHEMA\.(?<vista>TABLES|COLUMNS|TABLE_CONSTRAINTS)\b", Opciones),
                "(SELECT * FROM information_schema.${vista} WHERE TABLE_SCHEMA = DATABASE()) AS `${vista}`"),
            (new Regex(@"\bsys\.objects\b", Opciones),
                "(SELECT TABLE_NAME AS name, CRC32(TABLE_NAME) AS object_id, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS type, " +
                "IF(TABLE_TYPE = 'VIEW', 'VIEW', 'USER_TABLE') AS type_desc FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE()) AS objects"),
            (new Regex(@"\bsys\.indexes\b", Opciones),
                "(SELECT DISTINCT INDEX_NAME AS name, CRC32(TABLE_NAME) AS object_id, INDEX_NAME = 'PRIMARY' AS is_primary_key " +
                "FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = DATABASE()) AS indexes"),
        };

        public static string Traducir(string sql)
        {
            sql = LiteralOCorchetes.Replace(sql, m => m.Groups["nombre"].Success ? "`" + m.Groups["nombre"].Value + "`" : m.Value);
            foreach (var regla in Reglas)
                sql = regla.Forma.Replace(sql, regla.Reemplazo);
            return sql;
        }

        /// <summary>
        /// A name as written in T-SQL ([Base], dbo.Tabla), as MariaDB names it.
        /// </summary>
        public static string Nombre(string nombre)
        {
            return Traducir(nombre).Trim('`');
        }
    }
}
