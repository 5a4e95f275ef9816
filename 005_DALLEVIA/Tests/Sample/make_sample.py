#!/usr/bin/env python3
"""Lays out a sample installation and sample installation media for the upgrade wizard.

usage: make_sample.py PROGRAM_FOLDER TARGET

TARGET/media        the media: a copy of the wizard's program folder (PROGRAM_FOLDER) with
                    CHECKSETUP, VERSIONEUPGRADE, Windows/Fonts, Windows/Crystal and three build
                    folders (0000000090, 0000000100, 0000000110) holding the modules' archives
TARGET/installazione/SolraDex Software/Gamma Enterprise
                    an installation at version 07.01.00.0045, build 0000000100, fiscal version 5
TARGET/windows      a folder for windir (Fonts, Crystal); TARGET/temp for TEMP
TARGET/registry     Mono's registry for MONO_REGISTRY_PATH: the runtime that CHECKSETUP's
                    [CheckRuntime] Programs names, as an Uninstall key of HKLM
TARGET/sqldata      the databases of the SQL Server stand-in: GAMMA (version 07.01.00), NOVER (no
                    version row), ALTRO (not one of the program's); the media hold Script/ with
                    a module folder and a group folder, and LANDATIA.INI for the connection panel

Then, from TARGET/media (the working folder holds CHECKSETUP and VERSIONEUPGRADE):
  MONO_IOMAP=all MONO_REGISTRY_PATH=TARGET/registry windir=TARGET/windows TEMP=TARGET/temp mono DALLEVIA.exe
and choose the installation folder, written with backslashes as on Windows:
  \tmp\sample\installazione\SolraDex Software\Gamma Enterprise   (for TARGET=/tmp/sample)
"""
import os, shutil, sqlite3, sys, time, zipfile

prog, target = sys.argv[1], sys.argv[2]
media = os.path.join(target, "media")
inst = os.path.join(target, "installazione", "SolraDex Software", "Gamma Enterprise")
old = time.mktime((2020, 1, 1, 10, 0, 0, 0, 0, -1))


def write(path, text, mtime=None):
    os.makedirs(os.path.dirname(path), exist_ok=True)
    with open(path, "w", newline="") as f:
        f.write(text)
    if mtime:
        os.utime(path, (mtime, mtime))


def archive(path, files):
    os.makedirs(os.path.dirname(path), exist_ok=True)
    with zipfile.ZipFile(path, "w") as z:
        for name, (text, date) in files.items():
            z.writestr(zipfile.ZipInfo(name, date), text)


shutil.rmtree(target, ignore_errors=True)
shutil.copytree(prog, media)
write(os.path.join(media, "CHECKSETUP"), "[CheckProcessiStd]\r\nProcess0=Startup\r\nProcess1=Gamma\r\n"
      "[CheckRuntime]\r\nPrograms=SolraDex Runtime\r\n")
# Mono's registry (MONO_REGISTRY_PATH=TARGET/registry) with the runtime under HKLM's Uninstall key.
write(os.path.join(target, "registry", "LocalMachine", "software", "microsoft", "windows", "currentversion", "uninstall",
                   "solradexruntime", "values.xml"), '<values><value name="DisplayName" type="string">SolraDex Runtime</value></values>')
write(os.path.join(media, "VERSIONEUPGRADE"), "[Setup]\r\nVersioneMin=07.00.00\r\nVersioneMax=07.02.00\r\nBuildMin=0000000050\r\n"
      "VersioneFiscaleMin=20144\r\nVersioneFiscaleMax=20149\r\n")
write(os.path.join(media, "Windows", "Fonts", "Sample.ttf"), "font")
write(os.path.join(media, "Windows", "Crystal", "CRUFLgamma.dll"), "crufl")
for build, stamp in (("0000000090", (2024, 1, 10, 9, 0, 0)), ("0000000100", (2024, 3, 15, 9, 0, 0)), ("0000000110", (2024, 6, 1, 9, 0, 0))):
    src = os.path.join(media, "build " + build, "SolraDex Software", "Gamma Enterprise")
    archive(os.path.join(src, "FRAMEWORK", "EXE", "FRAMEWORK_EXE.zip"), {
        "Startup.exe": ("startup " + build, stamp), "Nuovo.dll": ("nuovo " + build, stamp),
        "Fermo.txt": ("fermo", (2020, 1, 1, 10, 0, 0)), "Startup.ini": ("[ini]", stamp)})
    archive(os.path.join(src, "FRAMEWORK", "RPT", "FRAMEWORK_RPT.zip"), {"Fattura.rpt": ("rpt " + build, stamp)})
    archive(os.path.join(src, "FRAMEWORK", "NET", "FRAMEWORK_NET.zip"), {"Gamma.Net.dll": ("net " + build, stamp)})
    archive(os.path.join(src, "DOC", "DOC.zip"), {"Manuale.pdf": ("doc " + build, stamp)})
    archive(os.path.join(src, "HELP", "HELP.zip"), {"Guida.chm": ("help " + build, stamp)})
    write(os.path.join(src, "Risorse", "XMLTables", "Tabelle.xml"), "<tabelle build='%s'/>" % build)
    write(os.path.join(src, "Risorse", "Runtime", "runtime.cfg"), "runtime " + build)

write(os.path.join(inst, "FRAMEWORK", "EXE", "Startup.exe"), "startup vecchio", old)
write(os.path.join(inst, "FRAMEWORK", "EXE", "Fermo.txt"), "fermo", time.mktime((2020, 1, 1, 10, 0, 0, 0, 0, -1)))
write(os.path.join(inst, "FRAMEWORK", "EXE", "landatia.ini"), "[Setup]\r\nVersioneApp=07.01.00.0045\r\nIndicatoreUpgrade=\r\n")
write(os.path.join(inst, "FRAMEWORK", "EXE", "VERSIONESETUP"), "[Setup]\r\nBuildSetup=0000000100\r\n")
write(os.path.join(inst, "FRAMEWORK", "EXE", "versionefiscale"), "5;2015\r\n")
write(os.path.join(inst, "Risorse", "Runtime", "runtime.cfg"), "runtime locale")
# The program names these folders and files in more than one case (FRAMEWORK\EXE\landatia.ini,
# Framework\exe\Landatia.ini): on this case-sensitive file system the other spellings are links.
os.symlink("FRAMEWORK", os.path.join(inst, "Framework"))
os.symlink("EXE", os.path.join(inst, "FRAMEWORK", "exe"))
os.symlink("landatia.ini", os.path.join(inst, "FRAMEWORK", "EXE", "Landatia.ini"))
os.makedirs(os.path.join(target, "windows", "Fonts"), exist_ok=True)
write(os.path.join(media, "LANDATIA.INI"), "[Connessione]\r\nOwner=sa\r\nOwnerPwd=Segreta.1\r\nServer=127.0.0.1,14330\r\n")
write(os.path.join(media, "Script", "FRAMEWORK", "001_impostazioni.sql"),
      "PRINT 'Aggiornamento impostazioni'\r\nUPDATE FW95_SETTINGS SET FW95_VALORE = '07.02.00' WHERE FW95_CODICE = 'Versione'\r\nGO\r\n")
write(os.path.join(media, "Script", "R0702", "CONT", "010_cont.sql"),
      "CREATE TABLE CONT01 (CONT01_ID int, CONT01_DESCR varchar(50))\r\nGO\r\nINSERT INTO CONT01 VALUES (1, 'Cassa');\r\nINSERT INTO CONT01 VALUES (2, 'Banca')\r\nGO\r\n")
os.makedirs(os.path.join(target, "sqldata"), exist_ok=True)
for name, tms, version in (("GAMMA", True, "07.01.00"), ("NOVER", True, None), ("ALTRO", False, None)):
    db = sqlite3.connect(os.path.join(target, "sqldata", name + ".db"))
    if tms:
        db.execute("CREATE TABLE FW14_OBJSCRIPT (FW14_NOME varchar(50))")
        db.execute("CREATE TABLE FW95_SETTINGS (FW95_CODICE varchar(20), FW95_VALORE varchar(20))")
    if version:
        db.execute("INSERT INTO FW95_SETTINGS VALUES ('Versione', ?)", (version,))
    db.commit()
    db.close()
os.makedirs(os.path.join(target, "temp"), exist_ok=True)
print(media)
print(inst)
