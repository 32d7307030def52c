-- Schema and first rows of data.db3, the database the program opens beside itself.
-- The build makes data.db3 from this file when the output folder has none.
-- Columns read through Blob2String are BLOB, so that the provider hands them back as bytes.
CREATE TABLE system ([id] integer PRIMARY KEY NOT NULL, [name] varchar(20), [data] BLOB);
CREATE TABLE dict ([id] integer PRIMARY KEY AUTOINCREMENT NOT NULL, [title] varchar(100), [description] varchar(255), [image] BLOB, [html] BLOB);
CREATE TABLE entry ([id] integer PRIMARY KEY AUTOINCREMENT NOT NULL, [dictid] integer NOT NULL, [entry] varchar(255) NOT NULL, [detail] varchar(255), [html] BLOB, [createdate] char(8));
CREATE TABLE template ([id] integer PRIMARY KEY AUTOINCREMENT NOT NULL, [name] varchar(50), [type] char(1), [template] BLOB);
INSERT INTO system (id, name, data) VALUES (0, 'about', '{\rtf1\ansi\deff0{\fonttbl{\f0 Tahoma;}}{\colortbl;\red0\green0\blue128;}
\cf1\b\fs32 Mdx Source File Maker V0.4\b0\par
\cf0\fs20 Makes dictionaries: write a dictionary''s information, add entries by hand or import them from an Excel file, and export every entry of a dictionary to a text file in the MDict source format.\par
All data is kept in data.db3 beside the program.\par
}');
INSERT INTO system (id, name, data) VALUES (1, 'help', '{\rtf1\ansi\deff0{\fonttbl{\f0 Tahoma;}}
\b\fs24 How to use\b0\fs20\par
1. Dictionary: New Dict writes a new dictionary from a template, its first line being its name; Edit Dict lists the dictionaries, and a double-click edits one.\par
2. Entry: New Entry adds an entry to the chosen dictionary; Edit Entry lists a dictionary''s entries, and a double-click edits one.\par
3. Import: Import XLS reads an Excel sheet and adds one entry a row, a style a column.\par
4. Export: double-click a dictionary, then Export writes its entries to an Mdx source text file.\par
}');
INSERT INTO system (id, name, data) VALUES (2, 'version', '2.0uncompress');
INSERT INTO template (name, type, template) VALUES ('Basic', 'D', '{\rtf1\ansi\deff0{\fonttbl{\f0 Tahoma;}}{\colortbl;\red255\green0\blue0;\red0\green0\blue0;}
\cf1\fs36 New Dictionary\par
\cf2\fs24 Description of the dictionary\par
}');
