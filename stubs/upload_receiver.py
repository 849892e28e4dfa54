#!/usr/bin/env python3
# Stand-in for the web server's upload script at an HTTP route's UpUrl: takes the router's
# multipart/form-data POST, saves the posted file in DIR and appends the other fields, one JSON
# object a request, to DIR/fields.jsonl.  Usage: upload_receiver.py PORT DIR
import email.parser, http.server, json, os, sys

class Handler(http.server.BaseHTTPRequestHandler):
    def do_POST(self):
        body = self.rfile.read(int(self.headers['Content-Length']))
        # read as latin-1 so that every byte stays one character
        msg = email.parser.Parser().parsestr(
            'Content-Type: ' + self.headers['Content-Type'] + '\r\n\r\n' + body.decode('latin-1'))
        fields = {}
        for part in msg.get_payload():
            name = part.get_param('name', header='content-disposition')
            data = part.get_payload(decode=True)
            filename = part.get_filename()
            if filename:
                filename = filename.encode('latin-1').decode('utf-8', 'replace')
                with open(os.path.join(sys.argv[2], os.path.basename(filename)), 'wb') as f:
                    f.write(data)
                fields[name] = filename
            else:
                fields[name] = data.decode(part.get_content_charset() or 'utf-8')
        with open(os.path.join(sys.argv[2], 'fields.jsonl'), 'a') as f:
            f.write(json.dumps(fields, ensure_ascii=False) + '\n')
        self.send_response(200)
        self.end_headers()
        self.wfile.write(b'OK')

os.makedirs(sys.argv[2], exist_ok=True)
http.server.HTTPServer(('127.0.0.1', int(sys.argv[1])), Handler).serve_forever()
