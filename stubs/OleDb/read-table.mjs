// Reads one table of an Access .mdb file for the OleDb stand-in (OleDb.cs) and prints it:
// a line of "name:type" columns, then a line a row, tab-separated. A value is N for NULL,
// B1 or B0 for Yes/No, I or D and the number, else S and the text, URI-encoded.
import MDBReader from "mdb-reader";
import { readFileSync } from "fs";

const [file, tableName] = process.argv.slice(2);
try {
    const table = new MDBReader(readFileSync(file)).getTable(tableName);
    const columns = table.getColumns();
    const kinds = { long: "Int32", integer: "Int16", byte: "Byte", boolean: "Boolean", double: "Double", float: "Double" };
    const lines = [columns.map(c => encodeURIComponent(c.name) + ":" + (kinds[c.type] || "String")).join("\t")];
    for (const row of table.getData()) {
        lines.push(columns.map(c => {
            const v = row[c.name];
            if (v === null || v === undefined) return "N";
            if (typeof v === "boolean") return v ? "B1" : "B0";
            if (typeof v === "number") return (Number.isInteger(v) ? "I" : "D") + v;
            return "S" + encodeURIComponent(String(v));
        }).join("\t"));
    }
    process.stdout.write(lines.join("\n") + "\n");
} catch (err) {
    process.stderr.write(err.message + "\n");
    process.exit(1);
}
