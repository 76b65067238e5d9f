#!/usr/bin/env python3
"""Stand-in for Explorer's UserAssist records: writes a few entries into the current user's
registry as Mono keeps it (~/.mono/registry), unless the UserAssist key is there already.
Names are ROT13-encoded as Explorer writes them; both data layouts are used: 72 bytes (Windows 7
and later, last run at offset 60) and 16 bytes (XP and Vista, count starting at 5, last run at 8)."""
import codecs, datetime, os, struct
from base64 import b64encode
from xml.sax.saxutils import quoteattr

KEY = os.path.expanduser("~/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/explorer/userassist")
ENTRIES = {
    "{cebff5cd-ace2-4f4f-9178-9926f41749ea}": [
        ("{1AC14E77-02E7-4E5D-B744-2EB1AE5198B7}\\notepad.exe", 72, 14, datetime.datetime(2026, 11, 30, 9, 15)),
        ("{1AC14E77-02E7-4E5D-B744-2EB1AE5198B7}\\calc.exe", 72, 3, datetime.datetime(2026, 10, 2, 17, 40)),
        ("{6D809377-6AF0-444B-8957-A3773F02200E}\\Mozilla Firefox\\firefox.exe", 72, 128, datetime.datetime(2026, 12, 15, 8, 5)),
    ],
    "{75048700-ef1f-11d0-9888-006097deacf9}": [
        ("UEME_RUNPATH:C:\\WINDOWS\\system32\\mspaint.exe", 16, 9, datetime.datetime(2009, 5, 4, 12, 0)),
        ("UEME_RUNPATH:C:\\Program Files\\Windows Media Player\\wmplayer.exe", 16, 21, datetime.datetime(2008, 1, 20, 20, 30)),
    ],
}


def filetime(when):
    return int((when - datetime.datetime(1601, 1, 1)).total_seconds()) * 10_000_000


def record(length, count, when):
    if length == 16:
        return struct.pack("<iiq", 0, count + 5, filetime(when))
    data = bytearray(72)
    struct.pack_into("<i", data, 4, count)
    struct.pack_into("<q", data, 60, filetime(when))
    return bytes(data)


if not os.path.isdir(KEY):
    for guid, entries in ENTRIES.items():
        os.makedirs(os.path.join(KEY, guid, "count"))
        with open(os.path.join(KEY, guid, "count", "values.xml"), "w") as values:
            values.write("<values>\n")
            for name, length, count, when in entries:
                values.write('<value name=%s type="bytearray">%s</value>\n' % (
                    quoteattr(codecs.encode(name, "rot13")), b64encode(record(length, count, when)).decode()))
            values.write("</values>\n")
