#!/usr/bin/env python3
# Stand-in for the web server's upload script at an HTTP route's UpUrl: takes the router's
# multipart/form-data POST, saves the posted file in DIR and appends the other fields, one JSON
# object a request, to DIR/fields.jsonl.  Usage: upload_receiver.py PORT DIR
import email.parser, http.server, json, os, sys

class Handler(http.server.BaseHTTPRequestHandler):
    def do_POST(self):
        body = self.rfile.read(int(self.headers['Content-Length']))
        msg = email.parser.BytesParser().parsebytes(
            b'Content-Type: ' + self.headers['Content-Type'].encode() + b'\r\n\r\n' + body)
        fields = {}
        for part in msg.get_payload():
            name = part.get_param('name', header='content-disposition')
            data = part.get_payload(decode=True)
            if part.get_filename():
                with open(os.path.join(sys.argv[2], os.path.basename(part.get_filename())), 'wb') as f:
                    f.write(data)
                fields[name] = part.get_filename()
            else:
                fields[name] = data.decode(part.get_content_charset() or 'utf-8')
        with open(os.path.join(sys.argv[2], 'fields.jsonl'), 'a') as f:
            f.write(json.dumps(fields, ensure_ascii=False) + '\n')
        self.send_response(200)
        self.end_headers()
        self.wfile.write(b'OK')

os.makedirs(sys.argv[2], exist_ok=True)
http.server.HTTPServer(('127.0.0.1', int(sys.argv[1])), Handler).serve_forever()
