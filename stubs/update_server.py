#!/usr/bin/env python3
# スタブ: メーカーのバージョンアップ確認ページ（http://www.vendor.example/update/...）の代用サーバーです。
# http_proxy=http://127.0.0.1:ポート で起動したプログラムの要求を受け、どのホスト宛てでも
# /update/ORCA_ClaimData_Mente.html にはページファイル（既定 stubs/update/ORCA_ClaimData_Mente.html）を返します。
# 使い方: python3 stubs/update_server.py [ポート 既定 8089] [ページファイル]
import http.server
import os
import sys

port = int(sys.argv[1]) if len(sys.argv) > 1 else 8089
page = sys.argv[2] if len(sys.argv) > 2 else os.path.join(os.path.dirname(os.path.abspath(__file__)), "update", "ORCA_ClaimData_Mente.html")


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        if not self.path.endswith("/update/ORCA_ClaimData_Mente.html"):
            self.send_error(404)
            return
        with open(page, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


http.server.HTTPServer(("127.0.0.1", port), Handler).serve_forever()
